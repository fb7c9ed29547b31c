' Runs a window that manages recycle bin limits for each disk. Load only styles and translates the
' controls, hides the panels and starts the one-shot LoadDB timer. Its tick reloads the bin data
' through ReBinaProcedures and builds one clickable row per disk in NavigationPanel. The current
' disk lives in the DiskL and DiskGUID labels: every settings read and write, every refresh and
' the bin listing take their keys from them. The processingNow flag blocks navigation while a
' cleanup runs on the UI thread, and m_SortingColumn records which ListView1 header carries a sort
' prefix.
Imports System.ComponentModel



Public Class MainWindow
 
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adding the CS_DROPSHADOW class style makes Windows draw a drop shadow around the
            ' window.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Const CS_DROPSHADOW As Int32 = &H20000

    ''' <summary>
    ''' Passed by address into UF_Interface.UF_apply_default_interface during Load, which decides
    ''' when it is invoked.
    ''' </summary>
    Private Sub formClosingNOW()
        UF.marketingPulse()
    End Sub

    Private Sub MainWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        UF_Interface.UF_apply_default_interface(Me, 1, UF.VA.SoftwareTitle, True, True, True, AddressOf formClosingNOW, panelDiskInfo, 150)

        Me.Text = UF.VA.SoftwareTitle & " " & UF.GetApplicationVersion(True)
        Me.Icon = Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        Me.BackColor = UF.UFramework_Variable_ColorBackground

        ' Starts with no disk selected; refreshDiskInfoInThePanel returns early on an empty GUID,
        ' and the numeric handlers build their setting keys from this text.
        DiskGUID.Text = ""

        '-- colors
        panelDiskInfo.BackColor = UF.UFramework_Variable_ColorBackground
        panelSettings.BackColor = UF.UFramework_Variable_ColorBackground
        panelLOADING.BackColor = UF.UFramework_Variable_ColorBackground
        panelBINinfo.BackColor = UF.UFramework_Variable_ColorBackground
        panelProcessing.BackColor = UF.UFramework_Variable_ColorBackground

        NavigationPanel.BackColor = UF.UFramework_Variable_ColorSpecial_1

        Button1.BackColor = UF.UFramework_Variable_ColorButtonBackground
        Button1.ForeColor = UF.UFramework_Variable_ColorButtonText
        Button2.BackColor = UF.UFramework_Variable_ColorButtonBackground
        Button2.ForeColor = UF.UFramework_Variable_ColorButtonText
        Button3.BackColor = UF.UFramework_Variable_ColorButtonBackground
        Button3.ForeColor = UF.UFramework_Variable_ColorButtonText

        ' Sets the navigation strip one pixel below the bar height reported by UF_Interface.
        NavigationPanel.Location = New Point(1, UF_Interface.Height_Of_Bar_And_Pics + 1)

        statusLoading.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        DiskL.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label2.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label10.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label7.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label18.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label8.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label6.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label9.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label1.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label5.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label3.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label4.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label11.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label12.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label13.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label14.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label15.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label16.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        Label20.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        Label21.ForeColor = UF.UFramework_Variable_ColorTextImportant1

        ListView1.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        ListView1.BackColor = UF.UFramework_Variable_ColorBackground

        procStatus.ForeColor = UF.UFramework_Variable_ColorTextImportant2

        RadioButton1.ForeColor = UF.UFramework_Variable_ColorTextImportant1
        RadioButton2.ForeColor = UF.UFramework_Variable_ColorTextImportant1

        NumericUpDown1.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        NumericUpDown2.ForeColor = UF.UFramework_Variable_ColorTextImportant2
        NumericUpDown3.ForeColor = UF.UFramework_Variable_ColorTextImportant2


        '-- translation
        Label2.Text = UF.getTranslation("P023")
        Label10.Text = UF.getTranslation("P024")

        '-- panel "Settings"
        Label14.Text = UF.getTranslation("P001")
        Label13.Text = UF.getTranslation("P002")
        RadioButton1.Text = UF.getTranslation("P003")
        RadioButton2.Text = UF.getTranslation("P004")
        Label15.Text = UF.getTranslation("P006")
        Label16.Text = UF.getTranslation("P007")
        Button2.Text = UF.getTranslation("P009")

        '-- panel "Disk info"
        Label12.Text = UF.getTranslation("P010")
        Button1.Text = UF.getTranslation("P011")
        Label8.Text = UF.getTranslation("P014")
        Label9.Text = UF.getTranslation("P015")
        Label1.Text = UF.getTranslation("P016")
        Label6.Text = UF.getTranslation("P017")
        Label5.Text = UF.getTranslation("P018")
        Button3.Text = UF.getTranslation("P029")

        '-- panel about bin - list of items
        LinkLabel3.Text = UF.getTranslation("P005")

        Label21.Text = UF.getTranslation("P031")

        '-- disk info - links
        LinkLabel1.LinkColor = UF.UFramework_Variable_ColorLinkOnBackground
        LinkLabel3.LinkColor = UF.UFramework_Variable_ColorLinkOnBackground

        ' The pair's second item is parked in LinkLabel1.ImageKey, and LinkLabel1_LinkClicked_1
        ' later passes it to Process.Start.
        Dim LL_temp = UF.LRS_getOne()
        LinkLabel1.Text = LL_temp.Item1
        LinkLabel1.ImageKey = LL_temp.Item2

        '-- get option
        Dim tempSet As String = UF.SettingsGet("General", "LoadType")
        ' An empty setting falls back to the default, and "2" is treated as "1", so only "0" or
        ' "1" checks a radio button; any other value leaves both unchecked. Setting Checked here
        ' raises the CheckedChanged handlers, which save the setting and add or remove the startup
        ' shortcut.
        If Len(tempSet) = 0 Then tempSet = ReBinaProcedures.default_LOAD_TYPE
        If tempSet = "2" Then tempSet = "1"
        If tempSet = "0" Then RadioButton1.Checked = True
        If tempSet = "1" Then RadioButton2.Checked = True

        '-- hide pannels
        UF_Interface.panelZHide(panelDiskInfo, Me)
        UF_Interface.panelZHide(panelSettings, Me)
        UF_Interface.panelZHide(panelBINinfo, Me)
        UF_Interface.panelZHide(panelProcessing, Me)

        ' Only the loading panel is visible until LoadDB_Tick finishes building the disk list.
        UF_Interface.panelZShow(panelLOADING, Me, NavigationPanel.Width)

        ' Enabling the timer lets Load return so the window can paint before the slow database
        ' refresh runs in the tick.
        LoadDB.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows only the hover strip of the disk letter given and hides the others, finding each strip
    ''' by the name "&lt;letter&gt;_hoverPanel". A strip that is missing makes Controls.Item return
    ''' Nothing, and the exception that follows is swallowed.
    ''' </summary>
    Private Sub hideAllHoverPanels(ByVal exceptThis As String)
        Dim hoverPanel1 As Panel

        For Each item As DictionaryEntry In ReBinaProcedures.BinsArray_DiskLetters
            Dim diskLetter As String = item.Value
            Try
                hoverPanel1 = CType(NavigationPanel.Controls.Item(diskLetter & "_hoverPanel"), Panel)
                If diskLetter = exceptThis Then
                    hoverPanel1.Visible = True
                Else
                    hoverPanel1.Visible = False
                End If
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' True while Button1_Click is processing. Because that work calls Application.DoEvents, clicks
    ''' can still arrive, and the disk and settings handlers refuse them with a beep.
    ''' </summary>
    Dim processingNow As Boolean = False

    Private Sub MyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If processingNow Then
            Beep()
            Exit Sub
        End If
        ' The row label's name is the disk letter followed by its key (see LoadDB_Tick), so a name
        ' "Dxyz" splits into dL "D" and dG "xyz"; this relies on one-character letters and keys of
        ' at most 100 characters.
        Dim dL = Mid(sender.name.ToString(), 1, 1)
        Dim dG = Mid(sender.name.ToString(), 2, 100)
        hideAllHoverPanels(dL)
        refreshDiskInfoInThePanel(dG, dL)
        UF_Interface.panelZHide(panelSettings, Me)
        UF_Interface.panelZHide(panelBINinfo, Me)
        UF_Interface.panelZShow(panelDiskInfo, Me, NavigationPanel.Width)
    End Sub

    Private Sub LoadDB_Tick(sender As System.Object, e As System.EventArgs) Handles LoadDB.Tick

        ' Disabled first so the tick runs only once.
        LoadDB.Enabled = False
        ReBinaProcedures.ReBin_RefreshDB(statusLoading)
        Label10.Text = UF.getTranslation("P025")
        Application.DoEvents()

        ' Vertical position of the next disk row: 40 for the first row, then 75, 110 and so on,
        ' stepping by 35.
        Dim lineH As Long = 40

        ' Copies the disk letters into an array and sorts it, so rows appear in alphabetical order
        ' rather than in dictionary order.
        Dim col As ICollection = ReBinaProcedures.BinsArray_DiskLetters.Values
        Dim strarray(ReBinaProcedures.BinsArray_DiskLetters.Count - 1) As String
        col.CopyTo(strarray, 0)
        Array.Sort(strarray)

        For Each sel_disk As String In strarray

            Dim itm As String = ""

            ' Reverse lookup of the key for this letter; if two keys map to the same letter, the
            ' last one found wins.
            For Each item2 As DictionaryEntry In ReBinaProcedures.BinsArray_DiskLetters
                If item2.Value = sel_disk Then
                    itm = item2.Key
                End If
            Next

            Dim picBox As New PictureBox
            picBox.Name = sel_disk & "_pic"
            picBox.Visible = True
            picBox.BackColor = Color.Black
            picBox.Location = New Point(20, lineH)
            picBox.Width = 20
            picBox.Height = 20
            picBox.Image = Image.FromFile(IO.Path.Combine(UF.VA.Path2_SupportingFiles_Application, "ui_disk_icon.png"))
            NavigationPanel.Controls.Add(picBox)

            Dim hoverPanel As New Panel
            hoverPanel.Name = sel_disk & "_hoverPanel"
            hoverPanel.Visible = True
            ' The hover strip sits at x 145, two pixels above the row, and marks the selected
            ' disk; hideAllHoverPanels finds it by its name.
            hoverPanel.BackColor = Color.FromArgb(103, 115, 123)
            hoverPanel.Location = New Point(145, lineH - 2)
            hoverPanel.Width = 5
            hoverPanel.Height = 23

            NavigationPanel.Controls.Add(hoverPanel)

            Dim myButtonNew As New Label
            ' Encodes letter and key in the name so MyButton_Click can recover both from the
            ' sender.
            myButtonNew.Name = sel_disk & itm
            myButtonNew.Text = UF.getTranslation("P022") & " " & sel_disk
            myButtonNew.AutoSize = True
            myButtonNew.Visible = True
            myButtonNew.Cursor = Cursors.Hand
            myButtonNew.ForeColor = UF.UFramework_Variable_ColorTextImportant1
            myButtonNew.Location = New Point(45, lineH + 1)
            myButtonNew.Font = New System.Drawing.Font("Tahoma", 10, FontStyle.Regular)
            AddHandler myButtonNew.Click, AddressOf MyButton_Click
            NavigationPanel.Controls.Add(myButtonNew)

            lineH = lineH + 35
        Next

        Dim setts_pic As New PictureBox
        setts_pic.Name = "setts_pic"
        setts_pic.Visible = True
        setts_pic.BackColor = Color.Black
        ' The settings icon and link are anchored about 50 pixels above the bottom of the
        ' navigation strip, independent of how many disk rows exist.
        setts_pic.Location = New Point(20, NavigationPanel.Height - 50)
        setts_pic.Width = 20
        setts_pic.Height = 19
        setts_pic.Image = Image.FromFile(IO.Path.Combine(UF.VA.Path2_SupportingFiles_Application, "ui_settings_icon.png"))
        NavigationPanel.Controls.Add(setts_pic)

        Dim setts As New LinkLabel
        setts.Name = "setts"
        setts.Text = UF.getTranslation("P001")
        setts.AutoSize = True
        setts.Visible = True
        setts.LinkColor = UF.UFramework_Variable_ColorLinkOnBackground
        setts.Location = New Point(43, NavigationPanel.Height - 48)
        setts.Font = New System.Drawing.Font("Tahoma", 9, FontStyle.Regular)
        AddHandler setts.Click, AddressOf SettingsButton_Click
        NavigationPanel.Controls.Add(setts)


        REM ** select default value - as the first

        For Each sel_disk As String In strarray
            Dim itm As String = ""

            For Each item2 As DictionaryEntry In ReBinaProcedures.BinsArray_DiskLetters
                If item2.Value = sel_disk Then
                    itm = item2.Key
                End If
            Next

            refreshDiskInfoInThePanel(itm, sel_disk)
            hideAllHoverPanels(sel_disk)

            Exit For

        Next

        ' With no bins found the application shows a message and terminates immediately through
        ' End.
        If ReBinaProcedures.Bins_Count < 1 Then
            MsgBox("Sorry! No supported RecycleBin's detected!")
            End
        End If

        UF_Interface.panelZHide(panelLOADING, Me)
        UF_Interface.panelZShow(panelDiskInfo, Me, NavigationPanel.Width)

    End Sub

    ''' <summary>
    ''' Loads the three limits of the given disk into the numeric boxes and recomputes the labels
    ''' for allowed size, space taken and free space.
    ''' </summary>
    Private Sub refreshDiskInfoInThePanel(ByVal guid As String, ByVal dL As String)

        If Len(guid) = 0 Or Len(dL) = 0 Then Exit Sub

        ' These labels must change before the numeric values are set: each assignment that changes
        ' a value raises ValueChanged, which saves under DiskGUID.Text and calls this method
        ' again. The second pass sets equal values, so no further event fires and the recursion
        ' ends.
        DiskL.Text = dL
        DiskGUID.Text = guid

        Label12.Text = UF.getTranslation("P010") & " " & dL
        Label20.Text = UF.getTranslation("P030") & " " & dL

        '-[max days to keep]-------
        Dim tempSet As String = UF.SettingsGet("Disks", guid & "-MAX_DAYS_TO_KEEP")
        ' A missing or non-numeric setting uses the default; the value must also lie within the
        ' box's Minimum and Maximum, or setting Value throws.
        If Len(tempSet) = 0 Or Not IsNumeric(tempSet) Then
            tempSet = ReBinaProcedures.default_MAX_DAYS_TO_KEEP
        End If
        NumericUpDown1.Value = Convert.ToDecimal(tempSet)
        '-[max size MB]------------
        Dim tempSet2 As String = UF.SettingsGet("Disks", guid & "-MAX_SIZE_MB")
        If Len(tempSet2) = 0 Or Not IsNumeric(tempSet2) Then
            tempSet2 = ReBinaProcedures.default_MAX_SIZE_MB
        End If
        NumericUpDown2.Value = Convert.ToDecimal(tempSet2)
        '-[max percent from free space to keep]------
        Dim tempSet3 As String = UF.SettingsGet("Disks", guid & "-MAX_SIZE_PERCENTS")
        If Len(tempSet3) = 0 Or Not IsNumeric(tempSet3) Then
            tempSet3 = ReBinaProcedures.default_MAX_SIZE_PERCENTS
        End If
        NumericUpDown3.Value = Convert.ToDecimal(tempSet3)

        ' The allowed size is the given percentage of free space, capped at the MB limit taken as
        ' decimal megabytes. Example: free 50,000,000,000 at 10% gives 5,000,000,000, which a 2000
        ' MB cap of 2,000,000,000 replaces.
        Dim FRS_Aval As Long = CLng((ReBinaProcedures.BinsArray_AvailableFreeSpace(DiskGUID.Text) / 100) * Int(NumericUpDown3.Value))

        If FRS_Aval < Int(NumericUpDown2.Value * 1000 * 1000) Then
            FRS_Aval = FRS_Aval
        Else
            FRS_Aval = CLng(Int(NumericUpDown2.Value * 1000 * 1000))
        End If

        Dim pe As Long

        Label11.Text = UF.getTranslation("P019") & " "
        ' The "#" format prints nothing for zero, so a zero is written out explicitly here and in
        ' the labels below.
        If FRS_Aval = 0 Then
            Label11.Text = Label11.Text & "0"
        Else
            Label11.Text = Label11.Text & Format(FRS_Aval, "###,###,###,###,###")
        End If
        pe = 0
        ' Space taken as a whole percentage of the allowed size, e.g. 500,000,000 taken of
        ' 2,000,000,000 gives 500,000,000 / 20,000,000 = 25; it is skipped when the allowed size
        ' is zero, where the division gives no finite number.
        If FRS_Aval <> 0 Then
            pe = CLng(Int(ReBinaProcedures.BinsArray_SpaceTaken(guid) / (FRS_Aval / 100)))
        End If

        '------------
        Label3.Text = UF.getTranslation("P020") & " "
        If ReBinaProcedures.TheBIN.Count = 0 Then
            Label3.Text = Label3.Text & "0"
        Else
            If ReBinaProcedures.BinsArray_SpaceTaken(guid) = 0 Then
                Label3.Text = Label3.Text & "0"
            Else
                Label3.Text = Label3.Text & Format(ReBinaProcedures.BinsArray_SpaceTaken(guid), "###,###,###,###,###") & " / " & pe & "%"
            End If

        End If

        Label4.Text = UF.getTranslation("P021") & " "
        If ReBinaProcedures.BinsArray_AvailableFreeSpace(guid) = 0 Then
            Label4.Text = Label4.Text & "0"
        Else
            Label4.Text = Label4.Text & Format(ReBinaProcedures.BinsArray_AvailableFreeSpace(guid), "###,###,###,###,###")
        End If

    End Sub

    ''' <summary>
    ''' KeyUp saves while the user types; reading Value here picks up the typed text even before
    ''' ValueChanged would fire.
    ''' </summary>
    Private Sub NumericUpDown1_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown1.KeyUp
        UF.SettingsSave("Disks", DiskGUID.Text & "-MAX_DAYS_TO_KEEP", NumericUpDown1.Value)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        UF.SettingsSave("Disks", DiskGUID.Text & "-MAX_DAYS_TO_KEEP", NumericUpDown1.Value)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
    End Sub

    Private Sub NumericUpDown2_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown2.KeyUp
        UF.SettingsSave("Disks", DiskGUID.Text & "-MAX_SIZE_MB", NumericUpDown2.Value)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
    End Sub

    Private Sub NumericUpDown2_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown2.ValueChanged
        UF.SettingsSave("Disks", DiskGUID.Text & "-MAX_SIZE_MB", NumericUpDown2.Value)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
    End Sub

    Private Sub NumericUpDown3_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown3.KeyUp
        UF.SettingsSave("Disks", DiskGUID.Text & "-MAX_SIZE_PERCENTS", NumericUpDown3.Value)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
    End Sub

    Private Sub NumericUpDown3_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown3.ValueChanged
        UF.SettingsSave("Disks", DiskGUID.Text & "-MAX_SIZE_PERCENTS", NumericUpDown3.Value)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
    End Sub

    ''' <summary>
    ''' Disables the button and sets processingNow for the whole run, which happens on the UI thread
    ''' with the processing panel shown.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Button1.Enabled = False
        processingNow = True

        procStatus.Text = ""
        UF_Interface.panelZHide(panelDiskInfo, Me)
        UF_Interface.panelZShow(panelProcessing, Me, NavigationPanel.Width)
        ReBinaProcedures.ReBin_RefreshDB(procStatus)
        ReBinaProcedures.ReBin_Process_RecycleBin(procStatus)
        procStatus.Text = UF.getTranslation("P032")
        Application.DoEvents()
        Threading.Thread.Sleep(500)
        ' Reloads the data after processing so the refreshed panel shows the new totals.
        ReBinaProcedures.ReBin_RefreshDB(procStatus)
        refreshDiskInfoInThePanel(DiskGUID.Text, DiskL.Text)
        UF_Interface.panelZHide(panelProcessing, Me)
        UF_Interface.panelZShow(panelDiskInfo, Me, NavigationPanel.Width)

        Button1.Enabled = True
        processingNow = False
    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking, since it has no Checked test, and each time saves "0"
    ''' and deletes the startup shortcut.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        UF.SettingsSave("General", "LoadType", "0")
        UF.KillFileIfExists(ReBinaProcedures.default_STARTUP_LINK_NAME)
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ' Unchecking, when the other option is picked, leaves the shortcut to that option's handler.
        If Not RadioButton2.Checked Then Exit Sub
        UF.SettingsSave("General", "LoadType", "1")
        Try
            UF.CreateAppShortcut(ReBinaProcedures.default_STARTUP_LINK_NAME, Application.StartupPath, IO.Path.GetFileName(Application.ExecutablePath), "tray")
        Catch ex As Exception
            ' If the shortcut cannot be created, the choice reverts to "0" and RadioButton1 is
            ' checked, whose handler also removes any shortcut.
            MsgBox(UF.getTranslation("P008"), MsgBoxStyle.Exclamation, UF.VA.SoftwareTitle)
            UF.SettingsSave("General", "LoadType", "0")
            RadioButton1.Checked = True
        End Try
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        UF_Interface.panelZHide(panelSettings, Me)
        UF_Interface.panelZShow(panelDiskInfo, Me, NavigationPanel.Width)
    End Sub

    ''' <summary>
    ''' Attached at runtime to the settings link built in LoadDB_Tick.
    ''' </summary>
    Private Sub SettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If processingNow Then
            Beep()
            Exit Sub
        End If
        UF_Interface.panelZHide(panelBINinfo, Me)
        UF_Interface.panelZHide(panelProcessing, Me)
        UF_Interface.panelZHide(panelDiskInfo, Me)
        UF_Interface.panelZShow(panelSettings, Me, NavigationPanel.Width)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Starts a new instance of this executable with the argument "protocol1".
        Process.Start(Application.ExecutablePath, "protocol1")
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Starts a new instance of this executable with the argument "protocol6".
        Process.Start(Application.ExecutablePath, "protocol6")
    End Sub

    Private Sub LinkLabel1_LinkClicked_1(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(LinkLabel1.ImageKey)
    End Sub

    ''' <summary>
    ''' Deletes every checked item using the path kept in its ImageKey: a file is removed directly,
    ''' and a folder recursively. A folder that fails shows its error and the loop moves on to the
    ''' next item.
    ''' </summary>
    Private Sub LinkLabel3_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        UF_Interface.panelZHide(panelBINinfo, Me)

        procStatus.Text = UF.getTranslation("P032")
        UF_Interface.panelZShow(panelProcessing, Me, NavigationPanel.Width)
        For Each i As ListViewItem In ListView1.Items
            If i.Checked Then

                If UF.CheckFile(i.ImageKey) = True Then UF.KillFileIfExists(i.ImageKey)

                If UF.CheckFolder(i.ImageKey) = True Then
                    Try
                        IO.Directory.Delete(i.ImageKey, True)
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, UF.VA.SoftwareTitle)
                    End Try
                End If

            End If
        Next
        Threading.Thread.Sleep(500)
        UF_Interface.panelZHide(panelProcessing, Me)

        ' Reloads without a status label, then rebuilds the list so deleted items disappear.
        ReBinaProcedures.ReBin_RefreshDB(Nothing)
        showContentOfBin()
    End Sub

    ''' <summary>
    ''' Fills ListView1 with the bin entries of the current disk. Each TheBIN line is split on "|":
    ''' field 0 holds Unix seconds, field 1 fills the second column, field 2 is the path whose first
    ''' character is the disk letter, and field 3 is the item text.
    ''' </summary>
    Private Sub showContentOfBin()
        ' Columns take 45, 20 and 25 percent of the list width; a width of 600 gives 270, 120 and
        ' 150.
        ListView1.Columns(0).Width = CInt(Int((ListView1.Width / 100) * 45))
        ListView1.Columns(1).Width = CInt(Int((ListView1.Width / 100) * 20))
        ListView1.Columns(2).Width = CInt(Int((ListView1.Width / 100) * 25))
        ListView1.Columns(0).Text = UF.getTranslation("P026")
        ListView1.Columns(1).Text = UF.getTranslation("P027")
        ListView1.Columns(2).Text = UF.getTranslation("P028")
        ' The headers lose their sort prefix, so no column is remembered as sorted.
        m_SortingColumn = Nothing
        ListView1.Items.Clear()
        UF_Interface.panelZShow(panelBINinfo, Me, NavigationPanel.Width)
        Dim currentDayUnix As Long = UF.GetUnixTime(DateTime.Now)
        Dim stop_ctr As Long
        For Each line As String In ReBinaProcedures.TheBIN
            Dim sp As String() = line.Split("|")
            Dim disk As String = Mid((sp(2)), 1, 1)
            ' Converts the Unix seconds into a date counted from 1970-01-01; hours and minutes are
            ' printed unpadded, so 9:05 appears as 9:5.
            Dim OrigDateDel = New DateTime(1970, 1, 1, 0, 0, 0).AddSeconds(sp(0))

            ' Keeps only entries whose path starts with the letter shown in DiskL.
            If Len(disk) = 1 And DiskL.Text = disk Then
                Dim itm As New ListViewItem(sp(3))
                itm.SubItems.Add(sp(1))
                itm.SubItems.Add(OrigDateDel.Hour & ":" & OrigDateDel.Minute & ", " & OrigDateDel.Day & " " & MonthName(OrigDateDel.Month) & " " & OrigDateDel.Year)
                itm.ImageKey = sp(2)
                ListView1.Items.Add(itm)

                stop_ctr = stop_ctr + 1
                ' Lets the window process messages every 10 added items while a long list fills.
                If stop_ctr = 10 Then stop_ctr = 0 : Application.DoEvents()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Toggles the sort order by marking the sorted header with "&gt; " for ascending or "&lt; "
    ''' for descending. Example: the first click on a column sets "&gt; Name"; a second click strips
    ''' it and sets "&lt; Name"; a third switches back to ascending. Clicking a different column
    ''' strips the old prefix and starts that column ascending.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) _
        Handles ListView1.ColumnClick

        Dim clicked_column As ColumnHeader = ListView1.Columns(e.Column)
        Dim sort_order As SortOrder
        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If clicked_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If
            ' Removes the two-character prefix from the header that held it, which depends on
            ' m_SortingColumn being reset whenever the headers are rewritten.
            m_SortingColumn.Text = _
                m_SortingColumn.Text.Substring(2)
        End If
        m_SortingColumn = clicked_column
        If sort_order = SortOrder.Ascending Then
            m_SortingColumn.Text = "> " & m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " & m_SortingColumn.Text
        End If
        ' ListViewComparer receives the clicked column index and the order chosen above.
        ListView1.ListViewItemSorter = _
            New ListViewComparer(e.Column, sort_order)
        ListView1.Sort()
    End Sub
    ''' <summary>
    ''' The header that currently carries a sort prefix, or Nothing when none does.
    ''' </summary>
    Private m_SortingColumn As ColumnHeader

    ''' <summary>
    ''' Replaces the disk panel with the bin listing for the disk in DiskL.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        UF_Interface.panelZHide(panelDiskInfo, Me)
        showContentOfBin()
    End Sub
End Class
