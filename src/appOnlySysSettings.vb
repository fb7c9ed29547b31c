Module appOnlySysSettings
    '[MANDATORY] Short Company/Development name
    Public UFramework_Variable_SCN As String = "rebina"

    '[MANDATORY] Full Name of the Software that's being Developed
    Public UFramework_Variable_SoftwareTitle As String = "Auto Recycle Bin"

    Public UFramework_Variable_InstallAsAdmin As Boolean = False

    ''' <summary>
    ''' These hooks have empty bodies, so running them changes nothing.
    ''' </summary>
    Public Sub UF_systemExecutedDuringInstallation()
    End Sub

    Public Sub UF_systemExecutedDuringUninstall()
    End Sub
End Module
