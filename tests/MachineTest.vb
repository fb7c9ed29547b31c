Imports System.Reflection

' The tests share the working folder, the program's modules and one display: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets its own stand-in Windows machine (a new working folder, see README) and an empty
''' data folder, and starts the way Launcher starts the program.
''' </summary>
Public MustInherit Class MachineTest
    Implements IDisposable

    Protected ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "rebin-test-" & Guid.NewGuid().ToString("N"))

    Protected Sub New()
        IO.Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        If IO.Directory.Exists(UF.VA.Path2_AppData_Application) Then IO.Directory.Delete(UF.VA.Path2_AppData_Application, True)
        ReBinaProcedures.TheBIN.Clear()
        ' On Mono the startup folder is "", which puts the shortcut at the filesystem root.
        ReBinaProcedures.default_STARTUP_LINK_NAME = IO.Path.Combine(Folder, "startup.lnk")
        UF.sysInitialization(Nothing)
        UF.postInitialization(Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.OfType(Of Form)().ToList()
            f.Dispose()
        Next
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        IO.Directory.Delete(Folder, True)
    End Sub

    ''' <summary>A deleted file of `size` bytes in the bin of drive `letter`, last written `daysOld` ago.</summary>
    Protected Function Item(letter As String, name As String, size As Integer, daysOld As Double) As String
        Dim path As String = letter & ":/$Recycle.Bin/" & name
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        IO.File.WriteAllBytes(path, New Byte(size - 1) {})
        ' Whole seconds, as the program counts item times.
        IO.File.SetLastWriteTime(path, Date.Today.AddSeconds(Int(Date.Now.TimeOfDay.TotalSeconds)).AddDays(-daysOld))
        Return path
    End Function

    Protected Function ItemsLeft(letter As String) As String()
        Return IO.Directory.GetFileSystemEntries(letter & ":/$Recycle.Bin").Select(Function(p) IO.Path.GetFileName(p)).OrderBy(Function(n) n).ToArray()
    End Function

    Protected Function GuidOf(letter As String) As String
        Return ReBinaProcedures.BinsArray_DiskLetters.Keys.Cast(Of String)().Single(Function(k) ReBinaProcedures.BinsArray_DiskLetters(k) = letter)
    End Function

    ''' <summary>Opens the main window and waits until its scan has built the navigation.</summary>
    Protected Function OpenMainWindow() As MainWindow
        Dim w As New MainWindow()
        w.Show()
        WaitFor(Function() w.panelDiskInfo.Visible)
        Return w
    End Function

    Protected Sub WaitFor(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(30)
        Do Until condition()
            Assert.True(Date.Now < until, "timed out")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Protected Function DiskEntry(w As MainWindow, letter As String) As Label
        Return w.NavigationPanel.Controls.OfType(Of Label)().Single(Function(l) l.Text = "Disk " & letter)
    End Function

    ''' <summary>Raises a control's event as a user's click or drag would, through its On... method.</summary>
    Protected Sub Raise(control As Control, method As String, e As EventArgs)
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    ''' <summary>Closes the next message box as its OK would, and gives its text.</summary>
    Protected Function AnswerNextMessage() As Func(Of String)
        Dim text As String = Nothing
        Dim t As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler t.Tick, Sub()
                               ' It ticks on until the box is gone: the tick also wakes the dialog's loop to end.
                               Dim box As Form = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                               If box Is Nothing Then
                                   If text IsNot Nothing Then t.Stop()
                                   Return
                               End If
                               text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                               box.Controls.OfType(Of Button)().First().PerformClick()
                           End Sub
        Return Function() text
    End Function

    ''' <summary>Runs ReBin.exe in this machine's folder; it must end within 60 seconds.</summary>
    Protected Function RunReBin(arguments As String) As Diagnostics.Process
        Return Diagnostics.Process.Start(New ProcessStartInfo("mono", """" & GetType(MainWindow).Assembly.Location & """ " & arguments) With {.UseShellExecute = False, .WorkingDirectory = Folder})
    End Function

    Protected Function ExitCodeOf(p As Diagnostics.Process) As Integer
        If Not p.WaitForExit(60000) Then p.Kill() : Assert.Fail("ReBin.exe did not end")
        Return p.ExitCode
    End Function
End Class
