' Stand-in for the Windows Script Host's COM object "WScript.Shell": CreateShortcut gives a
' shortcut whose Save writes its target, arguments and working folder to the link file as text.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WScriptShell
    Public Function CreateShortcut(path As String) As WshShortcut
        Return New WshShortcut With {.FullName = path}
    End Function
End Class

Public Class WshShortcut
    Public FullName As String
    Public TargetPath As String
    Public Arguments As String
    Public WorkingDirectory As String

    Public Sub Save()
        IO.File.WriteAllLines(FullName, {"TargetPath=" & TargetPath, "Arguments=" & Arguments, "WorkingDirectory=" & WorkingDirectory})
    End Sub
End Class
