' Stand-in for the Windows Shell's COM library (Shell32) and its "Shell.Application" object: the
' Recycle Bin folder lists every entry of each drive folder's "$Recycle.Bin" (StandInMachine),
' with the path "C:/$Recycle.Bin/<name>", relative to the working folder. As on Windows, an entry
' "$R<rest>" may have a record "$I<rest>" beside it, written when it was deleted; records aren't listed.
Namespace Shell32
    Public Enum ShellSpecialFolderConstants
        ssfBITBUCKET = 10
    End Enum

    Public Interface IShellDispatch4
        Function [NameSpace](vDir As Object) As Folder
    End Interface

    <Runtime.InteropServices.ProgId("Shell.Application")>
    Public Class Shell
        Implements IShellDispatch4

        ' Only the Recycle Bin is served.
        Public Function [NameSpace](vDir As Object) As Folder Implements IShellDispatch4.NameSpace
            Return New Folder()
        End Function
    End Class

    Public Class Folder
        Public Function Items() As List(Of FolderItem2)
            Dim found As New List(Of FolderItem2)
            For Each drive As String In StandInMachine.DriveFolders()
                If IO.Directory.Exists(IO.Path.Combine(drive, "$Recycle.Bin")) Then
                    For Each entry As String In IO.Directory.GetFileSystemEntries(IO.Path.Combine(drive, "$Recycle.Bin")).Where(Function(e) Not IO.Path.GetFileName(e).StartsWith("$I"))
                        found.Add(New FolderItem2(IO.Path.GetFileName(drive) & "/$Recycle.Bin/" & IO.Path.GetFileName(entry)))
                    Next
                End If
            Next
            Return found
        End Function
    End Class

    Public Class FolderItem2
        Public ReadOnly Path As String

        Public Sub New(path As String)
            Me.Path = path
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(Path)
            End Get
        End Property

        ' A folder's size is 0; the program sizes folders itself.
        Public ReadOnly Property Size As Long
            Get
                Return If(IO.File.Exists(Path), New IO.FileInfo(Path).Length, 0)
            End Get
        End Property

        ' Only "System.Recycle.DateDeleted" is asked for: the last write of the entry's record, else
        ' of the entry itself.
        Public Function ExtendedProperty(propertyName As String) As Object
            Dim record As String = IO.Path.GetDirectoryName(Path) & "/$I" & Mid(Name, 3)
            Return IO.File.GetLastWriteTime(If(Name.StartsWith("$R") AndAlso IO.File.Exists(record), record, Path))
        End Function
    End Class
End Namespace
