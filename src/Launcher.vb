Imports ReBin.UF

Public Class Launcher

    '*Init
    '1)Find out how the program was launched
    '2)Open based on that

    Private Sub Launcher_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        'System initialization
        If sysInitialization(Me) Then Me.Close() : Exit Sub
        'Post initialization
        postInitialization(Me)

        Dim prog_args() As String = Environment.GetCommandLineArgs()
        ' Element 0 is the program path, so a count of 1 means no arguments; any first argument
        ' other than "tray" opens no window.
        If prog_args.Count = 1 Then 'no args, set default action
            'normal startup
            My.Forms.MainWindow.Show()
        Else
            'try to load args
            If prog_args(1) = "tray" Then 'tray startup
                My.Forms.Tray.Show()
            End If
        End If

        Me.Close()
    End Sub
End Class
