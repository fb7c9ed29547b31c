' Stand-in helper for the Windows machine (see README): the working folder stands for the
' machine, and each of its subfolders named like "C:" (one letter and a colon) is a drive.
Namespace Global
    Module StandInMachine
        Function DriveFolders() As String()
            Dim found() As String = IO.Directory.GetDirectories(Environment.CurrentDirectory).Where(Function(d) Text.RegularExpressions.Regex.IsMatch(IO.Path.GetFileName(d), "^[A-Za-z]:$")).ToArray()
            Array.Sort(found)
            Return found
        End Function
    End Module
End Namespace
