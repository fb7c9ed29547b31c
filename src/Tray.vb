''' <summary>
''' On load, reads the load-type setting, refreshes the database and processes the recycle bin for
''' types 1 and 2, then ends the program.
''' </summary>
Public Class Tray

    Dim noEntry As Boolean = False


    Private Sub Tray_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1
        Me.Height = 1
        ' A one-pixel size placed beyond the working area keeps the form off-screen.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width + 1, Screen.PrimaryScreen.WorkingArea.Height + 1)

        Dim startupType As String = UF.SettingsGet("General", "LoadType")
        ' An empty setting falls back to the default load type.
        If Len(startupType) = 0 Then startupType = ReBinaProcedures.default_LOAD_TYPE
        If startupType = "0" Then
            End
        End If
        If startupType = "1" Or startupType = "2" Then
            ReBin_RefreshDB(Nothing)
            ReBin_Process_RecycleBin(Nothing)
        End If

        End
    End Sub
End Class
