' Builds an in-memory picture of the current user's recycle bin and then trims it by age and by
' size. ReBin_RefreshDB runs three steps in a fixed order. The first maps volume GUIDs to drive
' letters from mountvol.exe output. The second reads free space and the MaxCapacity registry value
' for each volume. The third lists every bin item through Shell32 into TheBIN as sorted
' "time|size|path|name|Y/N" records and sums their sizes per disk. ReBin_Process_RecycleBin reads
' all of these shared tables, so a refresh must come before it.
Imports Microsoft.Win32
Imports System.Text

Module ReBinaProcedures

    ' DB arrays, etc
    Public TheBIN As New List(Of String)   ' THE master array/cache of the DB
    ''' <summary>
    ''' Count of volume GUIDs added to BinsArray_DiskLetters by the last refresh.
    ''' </summary>
    Public Bins_Count As Long = 0
    ''' <summary>
    ''' Volume GUID (without braces) mapped to its single drive letter; the other tables below use
    ''' the same GUID keys.
    ''' </summary>
    Public BinsArray_DiskLetters As New Hashtable
    Public BinsArray_MaxCapacity As New Hashtable
    ''' <summary>
    ''' Free bytes per GUID, or -1 when no ready drive matched the letter.
    ''' </summary>
    Public BinsArray_AvailableFreeSpace As New Hashtable
    ''' <summary>
    ''' Sum of TheBIN record sizes per GUID, filled at the end of step 3.
    ''' </summary>
    Public BinsArray_SpaceTaken As New Hashtable
    ' Defaults:
    Public default_MAX_DAYS_TO_KEEP As String = "30"
    Public default_MAX_SIZE_MB As String = "5000"
    Public default_MAX_SIZE_PERCENTS As String = "30"
    Public default_LOAD_TYPE As String = "1"
    Public default_STARTUP_LINK_NAME As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Startup) & "\Recycle_Bin_AutoManager.lnk"


    ''' <summary>
    ''' Steps 2 and 3 iterate BinsArray_DiskLetters, so step 1 must run first; the label is optional
    ''' and may be Nothing.
    ''' </summary>
    Public Sub ReBin_RefreshDB(theReportLabel As System.Windows.Forms.Label)

        ReBin_1_GetSupportedDiskLetters_PARTIAL_CACHE(theReportLabel)
        ReBin_2_GetDisksDynamicDetails_NON_CACHED(theReportLabel)
        ReBin_3_GetContentsOfRecycleBin_USES_CACHE(theReportLabel)

        If theReportLabel IsNot Nothing Then
            theReportLabel.Text = ""
            Application.DoEvents()
        End If

    End Sub

    Private Sub ReBin_1_GetSupportedDiskLetters_PARTIAL_CACHE(theReportLabel As System.Windows.Forms.Label)

        Dim LastCRC32 As String
        Dim METABIN As String = ""
        Dim LastMETA As String
        Dim p As System.Diagnostics.Process
        Dim AllDrives As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
        Dim volumeParts() As String
        Dim i As Long
        Dim j As Long
        Dim aPart() As String
        Dim GUID As String
        Dim GUIDsplit1() As String
        Dim GUIDsplit2() As String
        Dim DiskDrive As String
        Dim UseCachedOutput As Boolean = False

        ' When UF.MayIrun allows it (called with 86400 seconds), both cached values are blanked,
        ' which forces a fresh mountvol run below.
        If UF.MayIrun("CacheDrivesCRC32", 86400, True) Then
            UF.SettingsSave("Cache", "DrivesCRC32", "")
            UF.SettingsSave("Cache", "mountvol.exe", "")
        End If

        ' Only ready fixed drives feed the fingerprint, so any change in their label, format or
        ' name changes the CRC and refuses the cached output.
        For Each d As System.IO.DriveInfo In AllDrives
            If d.IsReady And d.DriveType = IO.DriveType.Fixed Then
                METABIN = METABIN & d.VolumeLabel & d.DriveFormat & d.Name & d.RootDirectory.ToString
            End If
        Next
        METABIN = UF.GetCRC32string(METABIN)
        LastCRC32 = UF.SettingsGet("Cache", "DrivesCRC32")
        ' An empty stored CRC never counts as a match.
        If LastCRC32 = METABIN And Len(LastCRC32) > 0 Then
            UseCachedOutput = True
        End If
        ' The new CRC is saved before the cached output is checked, so a later run compares
        ' against this one.
        UF.SettingsSave("Cache", "DrivesCRC32", METABIN)

        LastMETA = UF.SettingsGet("Cache", "mountvol.exe")
        ' Even with a matching CRC, an empty cached output forces mountvol to run again.
        If Len(LastMETA) = 0 Then
            UseCachedOutput = False
        End If

        If theReportLabel IsNot Nothing Then
            theReportLabel.Text = "Creating initial database..."
            Application.DoEvents()
        End If

        If Not UseCachedOutput Then
            p = New System.Diagnostics.Process()
            Dim psi As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo("mountvol.exe", "")
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            p.StartInfo = psi
            p.Start()
            ' Standard output is read to the end before WaitForExit, so the child process cannot
            ' block on a full output pipe.
            Using sOut As System.IO.StreamReader = p.StandardOutput
                LastMETA = sOut.ReadToEnd
            End Using
            p.WaitForExit()
            p.Close()
            UF.SettingsSave("Cache", "mountvol.exe", LastMETA)
        End If
        Bins_Count = 0
        BinsArray_DiskLetters.Clear()
        ' After this split the pieces may still carry line-break characters, which the three
        ' replaces below strip.
        aPart = LastMETA.Split(vbCrLf)
        For i = 0 To aPart.Length - 1
            aPart(i) = aPart(i).Replace(vbCrLf, "")
            aPart(i) = aPart(i).Replace(vbLf, "")
            aPart(i) = aPart(i).Replace(vbCr, "")
            ' Keeps only the first run of letters, digits, hyphens, backslashes, question marks
            ' and braces: "\\?\Volume{...}\" stays whole, and "C:\" becomes "C" because the colon
            ' is excluded.
            aPart(i) = System.Text.RegularExpressions.Regex.Match(aPart(i), "([A-Za-z0-9\-\\\?\{\}]+)", System.Text.RegularExpressions.RegexOptions.IgnoreCase).ToString
        Next
        For j = 0 To aPart.Length - 1
            ' Lines holding "\\?\" are volume names; splitting on "\" gives "", "", "?",
            ' "Volume{...}", so index 3 holds the braced GUID.
            If aPart(j).IndexOf("\\?\") > -1 Then
                volumeParts = aPart(j).Split("\")
                GUID = volumeParts(3)
                GUIDsplit1 = GUID.Split("{")
                GUIDsplit2 = GUIDsplit1(1).Split("}")
                GUID = GUIDsplit2(0)

                ' Get the drive name:
                DiskDrive = aPart(j + 1)
                ' The line after a volume name is its mount point, reduced to letters. "C" passes
                ' the check below, while a "*** NO MOUNT POINTS ***" line yields "NO" and is
                ' rejected.
                DiskDrive = Text.RegularExpressions.Regex.Match(DiskDrive, "([A-Za-z]+)", Text.RegularExpressions.RegexOptions.IgnoreCase).ToString

                ' Only add the record if it seems ok:
                If Len(GUID) = 36 And Len(DiskDrive) = 1 Then

                    ' A volume is kept only when HKCU already has a BitBucket Volume key for its
                    ' GUID.
                    Dim binKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\BitBucket\Volume\{" & GUID & "}")
                    If binKey Is Nothing Then
                    Else
                        BinsArray_DiskLetters.Add(GUID, DiskDrive)
                        Bins_Count += 1
                        binKey.Close()
                    End If

                End If
            End If
        Next

        ' MaxCapacity is rewritten only when UF.MayIrun allows it, using the freshly built letter
        ' table.
        If UF.MayIrun("CacheMaxCapacity", 86400, True) Then
            updateOSsettingsForMaxCapacity()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the free-space and MaxCapacity tables for every GUID in BinsArray_DiskLetters;
    ''' these values are read on every call and never taken from the cache.
    ''' </summary>
    Private Sub ReBin_2_GetDisksDynamicDetails_NON_CACHED(theReportLabel As System.Windows.Forms.Label)
        Dim AllDrives As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
        Dim d As System.IO.DriveInfo
        Dim di As System.Collections.DictionaryEntry
        Dim MaxCapacity As Object
        Dim AvailableFreeSpace As Double
        Dim diskAllowed As String
        Dim diskGUID As String
        BinsArray_MaxCapacity.Clear()
        BinsArray_AvailableFreeSpace.Clear()

        For Each di In BinsArray_DiskLetters

            diskGUID = di.Key
            diskAllowed = di.Value

            If theReportLabel IsNot Nothing Then
                theReportLabel.Text = "Getting dynamic info about " & diskAllowed
                Application.DoEvents()
            End If

            AvailableFreeSpace = -1
            For Each d In AllDrives
                If d.Name = diskAllowed & ":\" Then
                    If d.IsReady Then
                        AvailableFreeSpace = d.AvailableFreeSpace
                    End If
                End If
            Next
            Dim myHKCU As RegistryKey
            ' Opened read-only; step 1 only added GUIDs whose key existed.
            myHKCU = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\BitBucket\Volume\{" & diskGUID & "}", False)
            ' Stored exactly as the registry returns it, with no conversion.
            MaxCapacity = myHKCU.GetValue("MaxCapacity")
            myHKCU.Close()
            BinsArray_MaxCapacity.Add(diskGUID, MaxCapacity)
            BinsArray_AvailableFreeSpace.Add(diskGUID, AvailableFreeSpace)

            If theReportLabel IsNot Nothing Then
                theReportLabel.Text = "Done getting dynamic info about " & diskAllowed
                Application.DoEvents()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Rebuilds TheBIN and BinsArray_SpaceTaken unless the bin's item names hash to the stored CRC.
    ''' </summary>
    Private Sub ReBin_3_GetContentsOfRecycleBin_USES_CACHE(theReportLabel As System.Windows.Forms.Label)

        Dim LastCRC32 As String
        Dim CurrentCRC32 As String
        Dim oShell As Shell32.IShellDispatch4 = CreateObject("Shell.Application")
        Dim objBin As Shell32.Folder
        Dim atime As Date
        Dim ltime As Long
        Dim oItem As Shell32.FolderItem2
        Dim DirHasChildren As String
        objBin = oShell.NameSpace(Shell32.ShellSpecialFolderConstants.ssfBITBUCKET)
        CurrentCRC32 = ""
        ' The fingerprint uses item names only, so a change that keeps every name the same is not
        ' detected.
        For Each oItem In objBin.Items
            CurrentCRC32 = CurrentCRC32 & oItem.Name
        Next
        CurrentCRC32 = UF.GetCRC32string(CurrentCRC32)
        LastCRC32 = UF.SettingsGet("Cache", "BinCRC32")
        ' The rebuild is skipped only when a stored CRC exists, TheBIN holds more than one record,
        ' and the CRCs match. An early exit also keeps the previous BinsArray_SpaceTaken values.
        If Len(LastCRC32) > 0 And TheBIN.Count > 1 Then
            If LastCRC32 = CurrentCRC32 Then
                Exit Sub
            End If
        End If
        UF.SettingsSave("Cache", "BinCRC32", CurrentCRC32)

        ' 14 * 24 * 60 * 60 = 1,209,600 seconds is passed to UF.MayIrun; when it allows, the
        ' folder-size cache file is deleted so that sizes are measured again.
        If UF.MayIrun("ResetDirSizeCache", 14 * 24 * 60 * 60, False) Then
            UF.KillFileIfExists(UF.VA.Path2_AppData_Application & "\DirSizeCache.ini")
        End If

        TheBIN.Clear()
        Dim theCircleTime As Long = 0
        Dim forDirMini As StringBuilder = New StringBuilder
        Dim dirSize As Long
        Dim i As Long
        Dim forDir As String
        Dim forDirCompare As Long
        i = 0
        For Each oItem In objBin.Items
            ' The deletion date, as the bin keeps it: a move into the bin keeps the creation time.
            atime = oItem.ExtendedProperty("System.Recycle.DateDeleted")
            ' Seconds since 1970-01-01, measured from the local deletion time.
            ltime = CLng((atime - New System.DateTime(1970, 1, 1, 0, 0, 0)).TotalSeconds)

            DirHasChildren = "N"
            ' UF.CheckFolder decides whether the item is treated as a folder ("Y") or a file
            ' ("N"); the flag later selects the delete call.
            If UF.CheckFolder(oItem.Path) Then
                DirHasChildren = "Y"
            End If

            ' Try to add the record:
            If DirHasChildren = "Y" Then
                ' Folders will have their size calculated separately
                ' and only if they don't exist in a separate INI file:
                ' if the INI file they reside in will get too big (its initialization will start lagging the program),
                ' new revisions could "cut the slices" automatically, ie. create a new INI file.
                dirSize = 0
                ' The path and deletion time are hashed together, so a different item later
                ' recycled at the same path gets its own cache key.
                forDir = oItem.Path & CStr(ltime)
                forDir = UF.GetCRC32string(forDir)
                forDirCompare = UF.readINI("CACHE", forDir, UF.VA.Path2_AppData_Application & "\DirSizeCache.ini", "-1")
                ' The lookup defaults to -1, and any value below 1 counts as missing. A folder
                ' cached with size 0 is therefore measured again on every rebuild.
                If forDirCompare < 1 Then
                    dirSize = UF.GetFolderSize(oItem.Path)
                    UF.writeINI("CACHE", forDir, dirSize.ToString, UF.VA.Path2_AppData_Application & "\DirSizeCache.ini")
                Else
                    dirSize = forDirCompare
                End If
                ' The record layout is deletion time | bytes | path | name | Y/N; every later
                ' split on "|" depends on this field order.
                TheBIN.Add(CStr(ltime) & "|" & dirSize & "|" & oItem.Path & "|" & oItem.Name & "|" & DirHasChildren)
            Else
                ' files are added as-is:
                TheBIN.Add(CStr(ltime) & "|" & oItem.Size & "|" & oItem.Path & "|" & oItem.Name & "|" & DirHasChildren)
            End If

            If theReportLabel IsNot Nothing Then
                ' The label changes every 10th item, so 25 items show "Processing item 10 / 25"
                ' and then "20 / 25". The counter i advances only when a label is given.
                theCircleTime = theCircleTime + 1
                i = i + 1
                If theCircleTime = 10 Then
                    theCircleTime = 0
                    theReportLabel.Text = "Processing item " & i & " / " & objBin.Items.Count
                End If
            End If

            Application.DoEvents()

        Next

        If theReportLabel IsNot Nothing Then
            theReportLabel.Text = "Sorting..."
            Application.DoEvents()
        End If

        ' This is a plain string sort, so the leading time puts earlier deletions first as long as
        ' the times have the same number of digits.
        TheBIN.Sort()

        Dim entry As DictionaryEntry
        Dim currSize As Long
        BinsArray_SpaceTaken.Clear()

        For Each entry In BinsArray_DiskLetters

            ' entry.Value is the drive letter, and the sum it returns is stored under the GUID
            ' key.
            currSize = GetSizeOfRecycleBinOnDisk(entry.Value, theReportLabel)

            BinsArray_SpaceTaken.Add(entry.Key, currSize)

        Next

        If theReportLabel IsNot Nothing Then
            theReportLabel.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Sums the size field of every TheBIN record whose path starts with the given letter. The
    ''' match is case-sensitive, so the letter must match the case used in the paths.
    ''' </summary>
    Private Function GetSizeOfRecycleBinOnDisk(diskL As String, theReportLabel As System.Windows.Forms.Label) As Long
        GetSizeOfRecycleBinOnDisk = 0
        For Each it As String In TheBIN
            Dim aPart() As String = it.Split("|")
            If aPart(2).StartsWith(diskL) Then
                GetSizeOfRecycleBinOnDisk = GetSizeOfRecycleBinOnDisk + Convert.ToInt64(aPart(1))
                If theReportLabel IsNot Nothing Then
                    theReportLabel.Text = "Size of RecycleBin on the disk " & diskL & ": " & GetSizeOfRecycleBinOnDisk & " bytes."
                End If
                Application.DoEvents()
            End If
        Next
    End Function

    ''' <summary>
    ''' Sets each volume's MaxCapacity DWORD to its total size in MiB; for example, 2,147,483,648
    ''' bytes gives 2048. Drives that are not ready are skipped.
    ''' </summary>
    Private Sub updateOSsettingsForMaxCapacity()

        Dim AllDrives As System.IO.DriveInfo() = System.IO.DriveInfo.GetDrives()
        Dim entry As DictionaryEntry
        Dim VolumeSize As Long
        Dim d As System.IO.DriveInfo
        Dim myHKCU As RegistryKey

        For Each entry In BinsArray_DiskLetters

            VolumeSize = 0
            For Each d In AllDrives
                If d.Name = entry.Value & ":\" Then
                    If d.IsReady Then
                        VolumeSize = d.TotalSize
                    End If
                End If
            Next

            If VolumeSize > 0 Then
                myHKCU = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\BitBucket\Volume\{" & entry.Key & "}", True)
                myHKCU.SetValue("MaxCapacity", Int((VolumeSize / 1024) / 1024), Microsoft.Win32.RegistryValueKind.DWord)
                myHKCU.Close()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs two passes over TheBIN: first a size pass for each disk that deletes the oldest items
    ''' until the disk is under its limit, then an age pass that deletes items older than the disk's
    ''' day limit.
    ''' </summary>
    Public Sub ReBin_Process_RecycleBin(ByVal theReportLabel As System.Windows.Forms.Label)
        Dim CheckSizeForDisk As Long
        Dim CheckSizeForDiskMinus As Long
        Dim CheckSizeForDiskPercentMinus As Long
        Dim CheckSizeForDiskResult As Long
        Dim TheNewMaxDaysHash As New Hashtable
        Dim TheNewMaxSizeHash As New Hashtable
        Dim entry As DictionaryEntry
        Dim ltime As Long
        Dim u_maxDays As String
        Dim u_maxSize As String
        Dim u_maxProcentaj As String
        For Each entry In BinsArray_DiskLetters

            u_maxDays = UF.SettingsGet("Disks", entry.Key & "-MAX_DAYS_TO_KEEP")
            If Len(u_maxDays) = 0 Or Not IsNumeric(u_maxDays) Then
                u_maxDays = default_MAX_DAYS_TO_KEEP
            End If
            ' The day limit and size limit tables are keyed by drive letter, unlike the GUID-keyed
            ' module tables.
            TheNewMaxDaysHash.Add(entry.Value, u_maxDays)

            u_maxSize = UF.SettingsGet("Disks", entry.Key & "-MAX_SIZE_MB")
            If Len(u_maxSize) = 0 Or Not IsNumeric(u_maxSize) Then
                u_maxSize = default_MAX_SIZE_MB
            End If

            u_maxProcentaj = UF.SettingsGet("Disks", entry.Key & "-MAX_SIZE_PERCENTS")
            If Len(u_maxProcentaj) = 0 Or Not IsNumeric(u_maxProcentaj) Then
                u_maxProcentaj = default_MAX_SIZE_PERCENTS
            End If

            ' This gives the actual deletion priority, after pre-calculation
            CheckSizeForDiskPercentMinus = BinsArray_AvailableFreeSpace.Item(entry.Key) / 100 * Int(u_maxProcentaj)
            If CheckSizeForDiskPercentMinus < Int(u_maxSize * 1000 * 1000) Then
                CheckSizeForDiskPercentMinus = CheckSizeForDiskPercentMinus
            Else
                CheckSizeForDiskPercentMinus = Int(u_maxSize * 1000 * 1000)
            End If

            TheNewMaxSizeHash.Add(entry.Value, CheckSizeForDiskPercentMinus)

        Next

        ltime = UF.GetUnixTime(Date.Now)

        For Each entry In BinsArray_DiskLetters
            ' A negative result means the bin on this disk is over its limit, and its absolute
            ' value is the number of bytes to free.
            CheckSizeForDiskResult = TheNewMaxSizeHash.Item(entry.Value) - BinsArray_SpaceTaken.Item(entry.Key)
            If CheckSizeForDiskResult < 0 Then
                CheckSizeForDiskMinus = CheckSizeForDiskResult * -1
                CheckSizeForDisk = 0

                ' TheBIN is sorted, so deletion starts with the oldest records. For example, with
                ' 300,000,000 bytes to free and items of 120M, 100M and 90M, the loop stops after
                ' the third (310M).
                For Each it As String In TheBIN
                    Dim aPart() As String = it.Split("|")

                    If aPart(2).StartsWith(CStr(entry.Value)) Then
                        Try
                            If aPart(4) = "N" Then
                                Kill(aPart(2))
                            End If
                            If aPart(4) = "Y" Then
                                System.IO.Directory.Delete(aPart(2), True)
                            End If
                        Catch ex As Exception
                            ' Nothing was freed: go on with the next item.
                            Continue For
                        End Try

                        ' Only items whose delete succeeded count toward the freed total.
                        CheckSizeForDisk = CheckSizeForDisk + aPart(1)
                        If CheckSizeForDisk >= CheckSizeForDiskMinus Then
                            Exit For
                        End If
                    End If

                Next
            End If
        Next

        Dim ptime As Long
        Dim diskL As String
        ' TheBIN is not updated after the size pass, so this pass may reach items that are already
        ' gone; their delete then fails inside the Try and is ignored.
        For Each it As String In TheBIN
            Dim aPart() As String = it.Split("|")

            ' Algorithm 1
            ' Delete everything for a disk, except the default
            ' Delete everything, except used space - MaxSizeOfRecyleBin
            diskL = Mid(aPart(2), 1, 1)
            ' Age in seconds is the current Unix time minus the record's stored deletion time.
            ptime = Int(ltime - aPart(0))

            Dim TheMaxDays As String
            TheMaxDays = TheNewMaxDaysHash.Item(diskL)
            ' Items on a volume outside the letter table have no day limit and are left alone.
            If Len(diskL) = 1 And TheNewMaxDaysHash.ContainsKey(diskL) Then

                Dim flag_delete As Boolean = False
                ' Algorithm 1 - continue
                If ptime > Int(TheMaxDays * 86400) Then flag_delete = True

                If Not theReportLabel Is Nothing And flag_delete Then theReportLabel.Text = "Deleting " & aPart(3)
                If Not theReportLabel Is Nothing And Not flag_delete Then theReportLabel.Text = "Skipping " & aPart(3)

                Application.DoEvents()

                If flag_delete Then
                    Try
                        If aPart(4) = "N" Then
                            Kill(aPart(2))
                        End If
                        If aPart(4) = "Y" Then
                            System.IO.Directory.Delete(aPart(2), True)
                        End If
                    Catch ex As Exception
                        ' just go on
                    End Try
                End If

            End If

            ' End of Algorithm 1

        Next

    End Sub


End Module
