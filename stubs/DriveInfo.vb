' Stand-in for System.IO.DriveInfo as Windows gives it: one ready, fixed drive "C:\" for each
' drive folder of the working folder (StandInMachine). Free and total bytes are those of the real
' filesystem that holds the folder, as Mono's own DriveInfo for its mount point gives them.
Namespace Global.System.IO
    Public Class DriveInfo
        Private ReadOnly folder As String
        Private ReadOnly mount As Object

        Private Sub New(folder As String)
            Me.folder = folder
            ' The real DriveInfo whose mount point is the longest start of the folder's path.
            For Each real As Object In GetType(Object).Assembly.GetType("System.IO.DriveInfo").GetMethod("GetDrives").Invoke(Nothing, Nothing)
                If folder.StartsWith(real.Name) AndAlso (mount Is Nothing OrElse real.Name.Length > mount.Name.Length) Then mount = real
            Next
        End Sub

        Public Shared Function GetDrives() As DriveInfo()
            Return StandInMachine.DriveFolders().Select(Function(f) New DriveInfo(f)).ToArray()
        End Function

        Public ReadOnly Property IsReady As Boolean = True
        Public ReadOnly Property DriveType As DriveType = DriveType.Fixed
        Public ReadOnly Property VolumeLabel As String = ""
        Public ReadOnly Property DriveFormat As String = "NTFS"

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(folder) & "\"
            End Get
        End Property

        Public ReadOnly Property RootDirectory As DirectoryInfo
            Get
                Return New DirectoryInfo(folder)
            End Get
        End Property

        Public ReadOnly Property AvailableFreeSpace As Long
            Get
                Return mount.AvailableFreeSpace
            End Get
        End Property

        Public ReadOnly Property TotalSize As Long
            Get
                Return mount.TotalSize
            End Get
        End Property
    End Class
End Namespace
