''' <summary>
''' The framework's logic half: start-up, data folder, settings and caches (INI files), texts,
''' links, checksums and small file helpers that the forms and procedures call.
''' </summary>
Module UF

    Public Class VA
        Public Shared SoftwareTitle As String = UFramework_Variable_SoftwareTitle
        Public Shared Path2_AppData_Application As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), UFramework_Variable_SCN, UFramework_Variable_SoftwareTitle)
        Public Shared Path2_SupportingFiles_Application As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(VA).Assembly.Location), "SupportingFiles")
    End Class

    ' One palette; white, plum and the greys are the designer's own colours.
    Public UFramework_Variable_ColorBackground As Color = Color.White
    Public UFramework_Variable_ColorSpecial_1 As Color = Color.Plum
    Public UFramework_Variable_ColorButtonBackground As Color = Color.FromArgb(103, 115, 123)
    Public UFramework_Variable_ColorButtonText As Color = Color.White
    Public UFramework_Variable_ColorTextImportant1 As Color = Color.Black
    Public UFramework_Variable_ColorTextImportant2 As Color = Color.FromArgb(64, 64, 64)
    Public UFramework_Variable_ColorLinkOnBackground As Color = Color.FromArgb(0, 102, 204)

    Private Translations As New Dictionary(Of String, String)

    ''' <summary>
    ''' Makes the data folder. Returns True when the program was started to run an install or
    ''' uninstall hook, which it then runs; the caller closes.
    ''' </summary>
    Public Function sysInitialization(form As Form) As Boolean
        IO.Directory.CreateDirectory(VA.Path2_AppData_Application)
        Dim args() As String = Environment.GetCommandLineArgs()
        If args.Length < 2 Then Return False
        If args(1) = "install" Then UF_systemExecutedDuringInstallation() : Return True
        If args(1) = "uninstall" Then UF_systemExecutedDuringUninstall() : Return True
        Return False
    End Function

    Public Sub postInitialization(form As Form)
        For Each line As String In IO.File.ReadAllLines(IO.Path.Combine(VA.Path2_SupportingFiles_Application, "Language_EN.txt"))
            Dim at As Integer = line.IndexOf("=")
            If at > 0 Then Translations(line.Substring(0, at)) = line.Substring(at + 1)
        Next
    End Sub

    Public Function getTranslation(key As String) As String
        Return Translations(key)
    End Function

    ''' <summary>One (text, target) pair, picked at random from the shipped link list.</summary>
    Public Function LRS_getOne() As Tuple(Of String, String)
        Dim links() As String = IO.File.ReadAllLines(IO.Path.Combine(VA.Path2_SupportingFiles_Application, "Links.txt"))
        Dim parts() As String = links(New Random().Next(links.Length)).Split("|"c)
        Return Tuple.Create(parts(0), parts(1))
    End Function

    Public Function SettingsGet(section As String, key As String) As String
        Return readINI(section, key, IO.Path.Combine(VA.Path2_AppData_Application, "Settings.ini"), "")
    End Function

    Public Sub SettingsSave(section As String, key As String, value As String)
        writeINI(section, key, value, IO.Path.Combine(VA.Path2_AppData_Application, "Settings.ini"))
    End Sub

    ''' <summary>Line breaks and "%" in values are written as %0D, %0A and %25.</summary>
    Public Function readINI(section As String, key As String, file As String, defaultValue As String) As String
        If Not CheckFile(file) Then Return defaultValue
        Dim inSection As Boolean = False
        For Each line As String In IO.File.ReadAllLines(LocalPath(file))
            If line.StartsWith("[") Then
                inSection = (line = "[" & section & "]")
            ElseIf inSection And line.StartsWith(key & "=") Then
                Return line.Substring(key.Length + 1).Replace("%0A", vbLf).Replace("%0D", vbCr).Replace("%25", "%")
            End If
        Next
        Return defaultValue
    End Function

    Public Sub writeINI(section As String, key As String, value As String, file As String)
        Dim lines As New List(Of String)
        If CheckFile(file) Then lines.AddRange(IO.File.ReadAllLines(LocalPath(file)))
        Dim newLine As String = key & "=" & value.Replace("%", "%25").Replace(vbCr, "%0D").Replace(vbLf, "%0A")
        Dim i As Integer = lines.IndexOf("[" & section & "]") + 1
        If i = 0 Then
            lines.Add("[" & section & "]")
            i = lines.Count
        End If
        While i < lines.Count AndAlso Not lines(i).StartsWith("[") AndAlso Not lines(i).StartsWith(key & "=")
            i += 1
        End While
        If i < lines.Count AndAlso Not lines(i).StartsWith("[") Then lines(i) = newLine Else lines.Insert(i, newLine)
        IO.File.WriteAllLines(LocalPath(file), lines)
    End Sub

    ''' <summary>
    ''' True once `seconds` have passed since it last said True for `name`, and the time is then
    ''' recorded; the first time a name is asked the time is recorded and answerFirstTime returned.
    ''' </summary>
    Public Function MayIrun(name As String, seconds As Long, answerFirstTime As Boolean) As Boolean
        Dim last As String = SettingsGet("MayIrun", name)
        Dim now As Long = GetUnixTime(Date.Now)
        If Len(last) > 0 AndAlso now - CLng(last) < seconds Then Return False
        SettingsSave("MayIrun", name, now)
        Return Len(last) > 0 Or answerFirstTime
    End Function

    Public Function GetCRC32string(value As String) As String
        Dim crc As UInteger = &HFFFFFFFFUI
        For Each b As Byte In Text.Encoding.UTF8.GetBytes(value)
            crc = crc Xor b
            For bit As Integer = 1 To 8
                crc = If((crc And 1UI) = 1UI, (crc >> 1) Xor &HEDB88320UI, crc >> 1)
            Next
        Next
        Return (Not crc).ToString("X8")
    End Function

    ''' <summary>Whole seconds from 1970-01-01 00:00 to the date as given, no time-zone conversion.</summary>
    Public Function GetUnixTime(value As Date) As Long
        Return CLng((value - New DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds)
    End Function

    Public Function GetFolderSize(path As String) As Long
        Dim total As Long = 0
        For Each f As String In IO.Directory.GetFiles(LocalPath(path), "*", IO.SearchOption.AllDirectories)
            total += New IO.FileInfo(f).Length
        Next
        Return total
    End Function

    Public Function CheckFile(path As String) As Boolean
        Return IO.File.Exists(LocalPath(path))
    End Function

    Public Function CheckFolder(path As String) As Boolean
        Return IO.Directory.Exists(LocalPath(path))
    End Function

    Public Sub KillFileIfExists(path As String)
        If CheckFile(path) Then IO.File.Delete(LocalPath(path))
    End Sub

    ''' <summary>A Windows shortcut at linkPath to exeName in folder; throws when it can't be made.</summary>
    Public Sub CreateAppShortcut(linkPath As String, folder As String, exeName As String, arguments As String)
        Dim link As Object = CreateObject("WScript.Shell").CreateShortcut(LocalPath(linkPath))
        link.TargetPath = IO.Path.Combine(folder, exeName)
        link.Arguments = arguments
        link.WorkingDirectory = folder
        link.Save()
    End Sub

    Public Function GetApplicationVersion(full As Boolean) As String
        Return GetType(VA).Assembly.GetName().Version.ToString(If(full, 4, 2))
    End Function

    ''' <summary>Records this use (a count and the time of the last); nothing is shown or sent.</summary>
    Public Sub marketingPulse()
        SettingsSave("Usage", "Count", Val(SettingsGet("Usage", "Count")) + 1)
        SettingsSave("Usage", "Last", GetUnixTime(Date.Now))
    End Sub

    ''' <summary>The callers join paths with "\"; elsewhere than on Windows it becomes "/".</summary>
    Private Function LocalPath(path As String) As String
        Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function
End Module
