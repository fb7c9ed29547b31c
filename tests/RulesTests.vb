''' <summary>The rules, caches and helpers that the jobs rest on.</summary>
Public Class RulesTests
    Inherits MachineTest

    <Fact>
    Public Sub SizeLimitIsTheSmallerOfMegabytesAndPercentOfFreeSpaceAndRemovalStopsOnceEnough()
        ' Three equal items, oldest first; the 10% limit against the 100000 free space gives
        ' 10000, so removing the oldest leaves 12000 (still over) and removing the next leaves
        ' 6000, which stops removal before the newest.
        Item("C", "oldest", 6000, 3)
        Item("C", "older", 6000, 2)
        Item("C", "newest", 6000, 1)
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        UF.SettingsSave("Disks", GuidOf("C") & "-MAX_SIZE_PERCENTS", "10")
        ' Set after the refresh so that the percent limit is computed from this free-space value.
        ReBinaProcedures.BinsArray_AvailableFreeSpace(GuidOf("C")) = 100000.0
        ReBinaProcedures.ReBin_Process_RecycleBin(Nothing)
        Assert.Equal({"newest"}, ItemsLeft("C"))
    End Sub

    <Fact>
    Public Sub StoredLimitsThatAreEmptyOrNotNumbersFallBackToTheDefaults()
        ' Under the 30-day fallback, only the 31-day item is old enough to go.
        Item("C", "31days", 10, 31)
        Item("C", "29days", 10, 29)
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        UF.SettingsSave("Disks", GuidOf("C") & "-MAX_DAYS_TO_KEEP", "soon")
        UF.SettingsSave("Disks", GuidOf("C") & "-MAX_SIZE_MB", "")
        ReBinaProcedures.ReBin_Process_RecycleBin(Nothing)
        Assert.Equal({"29days"}, ItemsLeft("C"))
        Dim w As MainWindow = OpenMainWindow()
        ' The window shows the same fallbacks: 30 days and 5000 for the size limit.
        Assert.Equal({30D, 5000D}, {w.NumericUpDown1.Value, w.NumericUpDown2.Value})
    End Sub

    <Fact>
    Public Sub AStartupShortcutThatCannotBeMadeIsSaidAndFallsBackToManually()
        Item("C", "c.txt", 10, 1)
        Dim w As MainWindow = OpenMainWindow()
        w.RadioButton1.Checked = True
        ' Points the shortcut into a folder that doesn't exist, so making it fails.
        ReBinaProcedures.default_STARTUP_LINK_NAME = IO.Path.Combine(Folder, "missing", "startup.lnk")
        ' Registered before the switch so the message raised during the change is answered and its
        ' text captured.
        Dim message As Func(Of String) = AnswerNextMessage()
        w.RadioButton2.Checked = True
        Assert.Equal(UF.getTranslation("P008"), message())
        Assert.True(w.RadioButton1.Checked)
        Assert.Equal("0", UF.SettingsGet("General", "LoadType"))
    End Sub

    <Fact>
    Public Sub MountvolOutputIsReusedWhileTheDrivesAreUnchanged()
        Item("C", "c.txt", 10, 1)
        Item("D", "d.txt", 10, 1)
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        Assert.Equal(2, ReBinaProcedures.Bins_Count)
        Dim cached As String = UF.SettingsGet("Cache", "mountvol.exe")
        ' Cuts the cached output just after "C:\", so a refresh that reuses the cache sees only
        ' one drive.
        UF.SettingsSave("Cache", "mountvol.exe", cached.Substring(0, cached.IndexOf("C:\") + 3))
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        Assert.Equal(1, ReBinaProcedures.Bins_Count)
        ' A new drive changes the drive set, so the cache is not reused and the count goes back to
        ' 2.
        IO.Directory.CreateDirectory("E:")
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        Assert.Equal(2, ReBinaProcedures.Bins_Count)
    End Sub

    <Fact>
    Public Sub BinListIsRebuiltWhenNamesChangeAndFolderSizesComeBackFromTheCache()
        Item("C", "file", 10, 1)
        Item("C", "folder/inner", 100, 1)
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        IO.File.WriteAllBytes("C:/$Recycle.Bin/folder/inner", New Byte(149) {})
        IO.File.WriteAllBytes("C:/$Recycle.Bin/file", New Byte(19) {})
        ' Names are unchanged, so the old sizes stay: 10 + 100 = 110, not the new 20 + 150.
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        Assert.Equal(110L, ReBinaProcedures.BinsArray_SpaceTaken(GuidOf("C")))
        Item("C", "renamed", 5, 1)
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        ' The new name forces a rebuild: the file is measured again (20), the folder keeps its
        ' cached 100, and the new item adds 5.
        Assert.Equal(125L, ReBinaProcedures.BinsArray_SpaceTaken(GuidOf("C")))
    End Sub

    <Fact>
    Public Sub ListViewComparerSortsNumbersDatesAndTextAndReversesWhenDescending()
        Dim row As Func(Of String, ListViewItem) = Function(cell) New ListViewItem({"name", cell})
        Dim ascending As New ListViewComparer(1, SortOrder.Ascending)
        ' Compared as numbers; as text "9" would sort after "12".
        Assert.True(ascending.Compare(row("9"), row("12")) < 0)
        ' The dates compare by day first, so 2 January sorts after 1 January despite the hour.
        Assert.True(ascending.Compare(row("1:0, 2 January 2020"), row("9:0, 1 January 2020")) > 0)
        Assert.True(ascending.Compare(row("b.txt"), row("a.txt")) > 0)
        ' A row with no cell in the sort column sorts first.
        Assert.True(ascending.Compare(New ListViewItem("short"), row("a")) < 0)
        Assert.True(New ListViewComparer(1, SortOrder.Descending).Compare(row("9"), row("12")) > 0)
    End Sub

    <Fact>
    Public Sub MayIrunAnswersFirstAsToldThenOnlyOnceTheTimeHasPassed()
        Assert.True(UF.MayIrun("a", 100, True))
        Assert.False(UF.MayIrun("b", 100, False))
        Assert.False(UF.MayIrun("a", 100, True))
        ' Moves the stored time back 101 seconds, past the 100-second wait.
        UF.SettingsSave("MayIrun", "a", UF.GetUnixTime(Date.Now) - 101)
        Assert.True(UF.MayIrun("a", 100, True))
        Assert.False(UF.MayIrun("a", 100, True))
    End Sub

    <Fact>
    Public Sub ChecksumsAndUnixTimes()
        ' CBF43926 is the standard CRC-32 check value for "123456789".
        Assert.Equal("CBF43926", UF.GetCRC32string("123456789"))
        ' One day plus one second after the epoch gives 86400 + 1 = 86401.
        Assert.Equal(86401L, UF.GetUnixTime(New Date(1970, 1, 2, 0, 0, 1)))
    End Sub
End Class
