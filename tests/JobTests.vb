''' <summary>One test a job of the program (README), driven as a user drives it.</summary>
Public Class JobTests
    Inherits MachineTest

    <Fact>
    Public Sub StartShowsOneEntryPerDiskWithABinAndTheFirstDisksFigures()
        Item("D", "d.txt", 7000, 1)
        Item("C", "c.txt", 3000, 1)
        IO.Directory.CreateDirectory("E:")
        Dim w As MainWindow = OpenMainWindow()
        Assert.Equal({"Disk C", "Disk D"}, w.NavigationPanel.Controls.OfType(Of Label)().Where(Function(l) l.Text.StartsWith("Disk ")).OrderBy(Function(l) l.Top).Select(Function(l) l.Text))
        Assert.Equal("Settings", w.NavigationPanel.Controls("setts").Text)
        Assert.Equal("Recycle Bin C", w.Label12.Text)
        Assert.Equal("space taken 3,000 / 0%", w.Label3.Text)
        Assert.Equal("Auto Recycle Bin " & GetType(MainWindow).Assembly.GetName().Version.ToString(), w.Controls.Find("UF_title", True)(0).Text)
    End Sub

    ''' <summary>
    ''' Only a C: drive folder exists and it has no "$Recycle.Bin", so no disk qualifies and the
    ''' program reports that in a message box before ending.
    ''' </summary>
    <Fact>
    Public Sub StartWithNoDiskWithABinSaysSoAndEnds()
        IO.Directory.CreateDirectory("C:")
        ' Neither startup option, so this run makes or removes no shortcut at the filesystem root.
        UF.SettingsSave("General", "LoadType", "9")
        ' The child process resolves the same ApplicationData path as this test, so it reads the
        ' LoadType just saved here.
        Dim p As Diagnostics.Process = RunReBin("")
        ' The message box is the window named after the program; Return answers it, until ReBin.exe ends.
        Dim until As Date = Date.Now.AddSeconds(60)
        ' WaitForExit(500) paces the loop at about two key presses a second. The 60-second bound
        ' stops the loop even if the window never appears. After that, ExitCodeOf allows up to
        ' another 60 seconds.
        Do Until p.WaitForExit(500) Or Date.Now > until
            Diagnostics.Process.Start(New ProcessStartInfo("xdotool", "search --name ^ReBin$ key --window %1 Return") With {.UseShellExecute = False}).WaitForExit()
        Loop
        Assert.Equal(0, ExitCodeOf(p))
    End Sub

    ''' <summary>
    ''' A click on a disk entry fills the info panel for that disk. While the private processingNow
    ''' flag is set, such clicks are ignored.
    ''' </summary>
    <Fact>
    Public Sub PickingAnotherDiskShowsItsFiguresExceptWhileProcessing()
        Item("C", "c.txt", 3000, 1)
        Item("D", "d.txt", 7000, 1)
        Dim w As MainWindow = OpenMainWindow()
        Raise(DiskEntry(w, "D"), "OnClick", EventArgs.Empty)
        Assert.Equal("Recycle Bin D", w.Label12.Text)
        Assert.Equal("space taken 7,000 / 0%", w.Label3.Text)
        ' Setting the private field directly stands for a run of the processing that is still
        ' going. No real run is started.
        GetType(MainWindow).GetField("processingNow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(w, True)
        Raise(DiskEntry(w, "C"), "OnClick", EventArgs.Empty)
        Assert.Equal("Recycle Bin D", w.Label12.Text)
    End Sub

    ''' <summary>
    ''' Every value goes into Settings.ini under "Disks" with the key "&lt;volume GUID&gt;-MAX_...".
    ''' Afterwards, the labels are recomputed from the new values.
    ''' </summary>
    <Fact>
    Public Sub ChangedLimitsAreSavedForTheDiskAndTheFiguresRecomputed()
        Item("C", "c.txt", 30000, 1)
        Dim w As MainWindow = OpenMainWindow()
        w.NumericUpDown1.Value = 7
        w.NumericUpDown2.Value = 1
        w.NumericUpDown3.Value = 5
        Assert.Equal({"7", "1", "5"}, {"-MAX_DAYS_TO_KEEP", "-MAX_SIZE_MB", "-MAX_SIZE_PERCENTS"}.Select(Function(k) UF.SettingsGet("Disks", GuidOf("C") & k)))
        ' The 1 MB limit is counted as 1,000,000 bytes. Taken space is shown as a percent of it:
        ' 30,000 / 1,000,000 gives 3%.
        Assert.Equal("max space for bin 1,000,000", w.Label11.Text)
        Assert.Equal("space taken 30,000 / 3%", w.Label3.Text)
    End Sub

    ''' <summary>
    ''' There are three disks here, and each one checks a different rule: the size limit on C, the
    ''' day limit on D, and the missing registry key on E.
    ''' </summary>
    <Fact>
    Public Sub ProcessAllDisksRemovesOldestOverTheSizeLimitThenItemsOverTheDayLimit()
        Item("C", "c1", 600000, 10)
        Item("C", "c2", 600000, 5)
        Item("C", "c3", 600000, 1)
        Item("D", "d-old", 1000, 11)
        Item("D", "d-new", 1000, 9)
        ' Created long ago, deleted today: its record beside it holds the deletion time.
        Item("D", "$Rrecent", 1000, 30)
        Item("D", "$Irecent", 1, 0)
        Item("E", "e-new", 10, 1)
        Dim w As MainWindow = OpenMainWindow()
        ' A volume without its bin key leaves the letter table; its items stay.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\BitBucket\Volume\{" & GuidOf("E") & "}")
        ' C is still the selected disk, so only C gets the 1 MB limit. The 10-day limit below goes
        ' to D.
        w.NumericUpDown2.Value = 1
        Raise(DiskEntry(w, "D"), "OnClick", EventArgs.Empty)
        w.NumericUpDown1.Value = 10
        Raise(DiskEntry(w, "C"), "OnClick", EventArgs.Empty)
        w.Button1.PerformClick()
        ' The C items total 1,800,000 bytes against a limit of 1,000,000. Removing c1 (10 days
        ' old) leaves 1,200,000, which is still over, and removing c2 leaves 600,000. Only c3
        ' remains.
        Assert.Equal({"c3"}, ItemsLeft("C"))
        Assert.Equal({"$Irecent", "$Rrecent", "d-new"}, ItemsLeft("D"))
        Assert.Equal({"e-new"}, ItemsLeft("E"))
        ' After processing, C is the selected disk again, and 600,000 of 1,000,000 bytes is 60%.
        Assert.Equal("space taken 600,000 / 60%", w.Label3.Text)
    End Sub

    ''' <summary>
    ''' Folder f is listed as one entry. Its size comes from the program's own folder sizing,
    ''' because the shell item reports 0 for folders.
    ''' </summary>
    <Fact>
    Public Sub SeeContentListsTheDisksItemsAndAHeaderClickSortsThenReverses()
        Item("C", "b.txt", 900, 2)
        Item("C", "a.txt", 12000, 1)
        Item("C", "f/inner", 5000, 3)
        Item("D", "d.txt", 7, 1)
        Dim w As MainWindow = OpenMainWindow()
        w.Button3.PerformClick()
        Dim written As Date = IO.File.GetLastWriteTime("C:/$Recycle.Bin/a.txt")
        Dim a As ListViewItem = w.ListView1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "a.txt")
        ' Times in the list have no zero padding and use the full month name, as in "9:5, 3 March
        ' …" built from the file's last write time.
        Assert.Equal({"12000", written.Hour & ":" & written.Minute & ", " & written.Day & " " & MonthName(written.Month) & " " & written.Year}, {a.SubItems(1).Text, a.SubItems(2).Text})
        Raise(w.ListView1, "OnColumnClick", New ColumnClickEventArgs(1))
        ' Sorting by size in ascending order gives 900 < 5000 (f) < 12000.
        Assert.Equal({"b.txt", "f", "a.txt"}, w.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        Raise(w.ListView1, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal({"a.txt", "f", "b.txt"}, w.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        ' After the second click, the order is descending and the header shows "<".
        Assert.Equal("< Size", w.ListView1.Columns(1).Text)
        ' Reopened, the list shows plain headers, and a click sorts from there.
        Raise(w.Button3, "OnClick", EventArgs.Empty)
        Raise(w.ListView1, "OnColumnClick", New ColumnClickEventArgs(1))
        ' Reopening the content view resets the sort. The next click sorts ascending again, and
        ' its header shows ">".
        Assert.Equal("> Size", w.ListView1.Columns(1).Text)
    End Sub

    ''' <summary>
    ''' Ticked entries include a folder. Deleting it removes its contents as well, so only keep.txt
    ''' is left both on disk and in the rebuilt list.
    ''' </summary>
    <Fact>
    Public Sub TickedItemsAreDeletedAndTheListRebuilt()
        Item("C", "keep.txt", 10, 1)
        Item("C", "gone.txt", 10, 1)
        Item("C", "folder/inner", 10, 1)
        Dim w As MainWindow = OpenMainWindow()
        w.Button3.PerformClick()
        For Each i As ListViewItem In w.ListView1.Items
            i.Checked = i.Text <> "keep.txt"
        Next
        Raise(w.LinkLabel3, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(w.LinkLabel3.Links(0)))
        Assert.Equal({"keep.txt"}, ItemsLeft("C"))
        Assert.Equal({"keep.txt"}, w.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub SettingsSaveTheStartupOptionAndMakeOrRemoveTheShortcut()
        Item("C", "c.txt", 10, 1)
        Dim w As MainWindow = OpenMainWindow()
        Raise(w.NavigationPanel.Controls("setts"), "OnClick", EventArgs.Empty)
        Assert.True(w.panelSettings.Visible)
        w.RadioButton1.Checked = True
        Assert.Equal("0", UF.SettingsGet("General", "LoadType"))
        ' LoadType 0 removes the startup shortcut or never makes it.
        Assert.False(IO.File.Exists(ReBinaProcedures.default_STARTUP_LINK_NAME))
        w.RadioButton2.Checked = True
        Assert.Equal("1", UF.SettingsGet("General", "LoadType"))
        Assert.Equal({"TargetPath=" & Application.ExecutablePath, "Arguments=tray"}, IO.File.ReadAllLines(ReBinaProcedures.default_STARTUP_LINK_NAME).Take(2))
        w.Button2.PerformClick()
        Assert.True(w.panelDiskInfo.Visible And Not w.panelSettings.Visible)
    End Sub

    <Fact>
    Public Sub TheRecommendedLinkIsAnEntryOfTheShippedListAndOpensItsTarget()
        Item("C", "c.txt", 10, 1)
        Dim w As MainWindow = OpenMainWindow()
        ' The label text and its ImageKey rejoin into a line of Links.txt, so ImageKey holds the
        ' link's target.
        Assert.Contains(w.LinkLabel1.Text & "|" & w.LinkLabel1.ImageKey, IO.File.ReadAllLines(IO.Path.Combine(UF.VA.Path2_SupportingFiles_Application, "Links.txt")))
        ' Where there is no desktop, xdg-open hands the URL to $BROWSER: this one records it.
        IO.File.WriteAllText("browser", "#!/bin/sh" & vbLf & "echo ""$1"" > """ & Folder & "/opened""" & vbLf)
        Diagnostics.Process.Start("chmod", "+x browser").WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", IO.Path.Combine(Folder, "browser"))
        Try
            Raise(w.LinkLabel1, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(w.LinkLabel1.Links(0)))
            ' The script's echo ends with a line feed. Waiting for that line feed makes sure the
            ' file is complete before it is compared.
            WaitFor(Function() IO.File.Exists("opened") AndAlso IO.File.ReadAllText("opened").EndsWith(vbLf))
        Finally
            ' BROWSER is cleared even on failure, so later tests don't inherit the recording
            ' script.
            Environment.SetEnvironmentVariable("BROWSER", Nothing)
        End Try
        Assert.Equal(w.LinkLabel1.ImageKey & vbLf, IO.File.ReadAllText("opened"))
        Assert.False(w.IsDisposed)
    End Sub

    <Fact>
    Public Sub TitleBarDragsMinimizesAndClosesThroughTheClosingCallback()
        Item("C", "c.txt", 10, 1)
        Dim w As MainWindow = OpenMainWindow()
        Dim start As Point = w.Location
        Dim bar As Control = w.Controls("UF_bar")
        ' The grab point is (10,10) and the move point is (40,25). The form therefore moves by
        ' 40-10 = 30 across and 25-10 = 15 down.
        Raise(bar, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Raise(bar, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 40, 25, 0))
        Assert.Equal(New Point(start.X + 30, start.Y + 15), w.Location)
        Raise(bar.Controls("UF_minimize"), "OnClick", EventArgs.Empty)
        ' Bare Xvfb has no window manager to iconify the window, and Mono sets the state back to Normal
        ' on its next events: read the state the click gave the form.
        Assert.Equal(FormWindowState.Minimized, GetType(Form).GetField("window_state", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(w))
        Raise(bar.Controls("UF_close"), "OnClick", EventArgs.Empty)
        Assert.True(w.IsDisposed)
        ' The constructor empties the data folder, so the usage count starts absent, and Val of an
        ' empty string is 0. A value of 1 therefore means one use was recorded.
        Assert.Equal("1", UF.SettingsGet("Usage", "Count"))
    End Sub

    ''' <summary>
    ''' Each run is a separate ReBin.exe started with "tray". Processing happens only when LoadType
    ''' is 1.
    ''' </summary>
    <Fact>
    Public Sub TrayRunProcessesEveryDiskOnlyWhenSetOnceOnStartup()
        Item("C", "old", 10, 40)
        Item("C", "new", 10, 1)
        UF.SettingsSave("General", "LoadType", "0")
        Assert.Equal(0, ExitCodeOf(RunReBin("tray")))
        ' With LoadType 0, the tray run leaves even the 40-day-old item in place.
        Assert.Equal({"new", "old"}, ItemsLeft("C"))
        UF.SettingsSave("General", "LoadType", "1")
        Assert.Equal(0, ExitCodeOf(RunReBin("tray")))
        ' With no limits set for C, the 40-day item is removed and the 1-day item stays.
        Assert.Equal({"new"}, ItemsLeft("C"))
    End Sub

    <Fact>
    Public Sub InstallAndUninstallRunTheirHookAndOpenNoWindow()
        Item("C", "c.txt", 10, 1)
        ' sysInitialization creates the data folder before it checks for the install argument.
        ' That is why the folder exists again after the install run.
        IO.Directory.Delete(UF.VA.Path2_AppData_Application, True)
        Assert.Equal(0, ExitCodeOf(RunReBin("install")))
        Assert.True(IO.Directory.Exists(UF.VA.Path2_AppData_Application))
        Assert.Equal(0, ExitCodeOf(RunReBin("uninstall")))
    End Sub
End Class
