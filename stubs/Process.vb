' Stand-in for System.Diagnostics.Process.Start as MainWindow calls it: Debian's Mono 6.8 fails every
' Process.Start of a URL ("Cannot find the specified file"), so a URL (it holds "://") is handed,
' quoted, to xdg-open, which opens it in the default browser (or in $BROWSER where there is no
' desktop). Anything else goes on to System.Diagnostics.Process.Start unchanged.
Namespace Global
    Public Class Process
        Shared Function Start(fileName As String, Optional arguments As String = "") As System.Diagnostics.Process
            If fileName.Contains("://") Then Return System.Diagnostics.Process.Start("xdg-open", """" & fileName & """")
            Return System.Diagnostics.Process.Start(fileName, arguments)
        End Function
    End Class
End Namespace
