' Stand-in for Windows' mountvol.exe (run with no argument): lists each drive folder of the
' working folder (StandInMachine) as a volume, "\\?\Volume{GUID}\" then "C:\", with CRLF line
' ends. The GUID comes from the folder's full path, so it stays the same from run to run. As
' Windows does for a volume with a recycle bin, it makes sure the volume's BitBucket key exists
' in HKCU for each drive folder holding "$Recycle.Bin".
Module MountVol
    Sub Main()
        For Each drive As String In StandInMachine.DriveFolders()
            Dim volume As New Guid(Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(drive)))
            Console.Write("    \\?\Volume{" & volume.ToString() & "}\" & vbCrLf & "        " & IO.Path.GetFileName(drive) & "\" & vbCrLf & vbCrLf)
            If IO.Directory.Exists(IO.Path.Combine(drive, "$Recycle.Bin")) Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\BitBucket\Volume\{" & volume.ToString() & "}").Close()
            End If
        Next
    End Sub
End Module
