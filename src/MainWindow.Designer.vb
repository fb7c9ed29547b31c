<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.panelDiskInfo = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.DiskGUID = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DiskL = New System.Windows.Forms.Label()
        Me.NavigationPanel = New System.Windows.Forms.Panel()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.panelLOADING = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.statusLoading = New System.Windows.Forms.Label()
        Me.LoadDB = New System.Windows.Forms.Timer(Me.components)
        Me.panelSettings = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.panelBINinfo = New System.Windows.Forms.Panel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label20 = New System.Windows.Forms.Label()
        Me.panelProcessing = New System.Windows.Forms.Panel()
        Me.procStatus = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.panelDiskInfo.SuspendLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelLOADING.SuspendLayout()
        Me.panelSettings.SuspendLayout()
        Me.panelBINinfo.SuspendLayout()
        Me.panelProcessing.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelDiskInfo
        '
        Me.panelDiskInfo.BackColor = System.Drawing.Color.White
        Me.panelDiskInfo.Controls.Add(Me.Button3)
        Me.panelDiskInfo.Controls.Add(Me.LinkLabel1)
        Me.panelDiskInfo.Controls.Add(Me.DiskGUID)
        Me.panelDiskInfo.Controls.Add(Me.Label18)
        Me.panelDiskInfo.Controls.Add(Me.Label12)
        Me.panelDiskInfo.Controls.Add(Me.Button1)
        Me.panelDiskInfo.Controls.Add(Me.Label11)
        Me.panelDiskInfo.Controls.Add(Me.Label9)
        Me.panelDiskInfo.Controls.Add(Me.NumericUpDown3)
        Me.panelDiskInfo.Controls.Add(Me.Label8)
        Me.panelDiskInfo.Controls.Add(Me.Label7)
        Me.panelDiskInfo.Controls.Add(Me.Label6)
        Me.panelDiskInfo.Controls.Add(Me.NumericUpDown2)
        Me.panelDiskInfo.Controls.Add(Me.Label1)
        Me.panelDiskInfo.Controls.Add(Me.Label5)
        Me.panelDiskInfo.Controls.Add(Me.NumericUpDown1)
        Me.panelDiskInfo.Controls.Add(Me.Label4)
        Me.panelDiskInfo.Controls.Add(Me.Label3)
        Me.panelDiskInfo.Controls.Add(Me.DiskL)
        Me.panelDiskInfo.Location = New System.Drawing.Point(157, 13)
        Me.panelDiskInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.panelDiskInfo.Name = "panelDiskInfo"
        Me.panelDiskInfo.Size = New System.Drawing.Size(500, 500)
        Me.panelDiskInfo.TabIndex = 1
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Location = New System.Drawing.Point(39, 433)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(219, 40)
        Me.Button3.TabIndex = 27
        Me.Button3.Text = "see content"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(36, 357)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(37, 16)
        Me.LinkLabel1.TabIndex = 25
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "LRS1"
        '
        'DiskGUID
        '
        Me.DiskGUID.AutoSize = True
        Me.DiskGUID.Location = New System.Drawing.Point(78, 479)
        Me.DiskGUID.Name = "DiskGUID"
        Me.DiskGUID.Size = New System.Drawing.Size(59, 16)
        Me.DiskGUID.TabIndex = 24
        Me.DiskGUID.Text = "DiskGUID"
        Me.DiskGUID.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(286, 315)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(25, 19)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "%"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(30, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(148, 33)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Recycle Bin"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(264, 432)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(200, 40)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "process all disks"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(33, 105)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 16)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "max space for bin"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(36, 275)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 16)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "from free space"
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown3.Location = New System.Drawing.Point(211, 310)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(69, 27)
        Me.NumericUpDown3.TabIndex = 13
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(166, 315)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "or"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(133, 315)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "MB"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(121, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "days"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown2.Location = New System.Drawing.Point(39, 310)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(88, 27)
        Me.NumericUpDown2.TabIndex = 9
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(36, 252)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "keep maximum size of recyclebin"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(36, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(170, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Remove items older than"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(39, 199)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1095, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(76, 27)
        Me.NumericUpDown1.TabIndex = 6
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(33, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 16)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "ava free space"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(33, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "space taken"
        '
        'DiskL
        '
        Me.DiskL.AutoSize = True
        Me.DiskL.BackColor = System.Drawing.Color.Transparent
        Me.DiskL.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DiskL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.DiskL.Location = New System.Drawing.Point(54, 476)
        Me.DiskL.Name = "DiskL"
        Me.DiskL.Size = New System.Drawing.Size(18, 19)
        Me.DiskL.TabIndex = 1
        Me.DiskL.Text = "X"
        Me.DiskL.Visible = False
        '
        'NavigationPanel
        '
        Me.NavigationPanel.BackColor = System.Drawing.Color.Plum
        Me.NavigationPanel.Location = New System.Drawing.Point(1, 40)
        Me.NavigationPanel.Name = "NavigationPanel"
        Me.NavigationPanel.Size = New System.Drawing.Size(150, 500)
        Me.NavigationPanel.TabIndex = 24
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadioButton2.Location = New System.Drawing.Point(36, 233)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(173, 20)
        Me.RadioButton2.TabIndex = 24
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Once on Windows startup"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(32, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(437, 46)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "when process items in recycle bin?"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.RadioButton1.Location = New System.Drawing.Point(36, 148)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(76, 20)
        Me.RadioButton1.TabIndex = 22
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Manually"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'panelLOADING
        '
        Me.panelLOADING.BackColor = System.Drawing.Color.White
        Me.panelLOADING.Controls.Add(Me.Label10)
        Me.panelLOADING.Controls.Add(Me.Label2)
        Me.panelLOADING.Controls.Add(Me.statusLoading)
        Me.panelLOADING.Location = New System.Drawing.Point(157, 520)
        Me.panelLOADING.Name = "panelLOADING"
        Me.panelLOADING.Size = New System.Drawing.Size(500, 500)
        Me.panelLOADING.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(32, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(160, 19)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Tiny app is starting..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(30, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 33)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Starting..."
        '
        'statusLoading
        '
        Me.statusLoading.ForeColor = System.Drawing.Color.Gray
        Me.statusLoading.Location = New System.Drawing.Point(33, 115)
        Me.statusLoading.Name = "statusLoading"
        Me.statusLoading.Size = New System.Drawing.Size(436, 63)
        Me.statusLoading.TabIndex = 1
        Me.statusLoading.Text = "statusLoading"
        '
        'LoadDB
        '
        '
        'panelSettings
        '
        Me.panelSettings.BackColor = System.Drawing.Color.White
        Me.panelSettings.Controls.Add(Me.Label16)
        Me.panelSettings.Controls.Add(Me.Label15)
        Me.panelSettings.Controls.Add(Me.Label14)
        Me.panelSettings.Controls.Add(Me.Button2)
        Me.panelSettings.Controls.Add(Me.RadioButton2)
        Me.panelSettings.Controls.Add(Me.Label13)
        Me.panelSettings.Controls.Add(Me.RadioButton1)
        Me.panelSettings.Location = New System.Drawing.Point(663, 14)
        Me.panelSettings.Name = "panelSettings"
        Me.panelSettings.Size = New System.Drawing.Size(500, 500)
        Me.panelSettings.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(64, 263)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(402, 51)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Process items in Recycle Bin automatically each time on Windows startup and exit " & _
            "the program (not stay in memory)."
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(64, 178)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(405, 51)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "I will open this program and click ""Process"" on the main window, don't run automa" & _
            "tically."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(30, 30)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(110, 33)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Settings"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(264, 432)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(200, 40)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "oki-doki"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'panelBINinfo
        '
        Me.panelBINinfo.BackColor = System.Drawing.Color.White
        Me.panelBINinfo.Controls.Add(Me.LinkLabel3)
        Me.panelBINinfo.Controls.Add(Me.ListView1)
        Me.panelBINinfo.Controls.Add(Me.Label20)
        Me.panelBINinfo.Location = New System.Drawing.Point(663, 520)
        Me.panelBINinfo.Name = "panelBINinfo"
        Me.panelBINinfo.Size = New System.Drawing.Size(500, 500)
        Me.panelBINinfo.TabIndex = 25
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(36, 468)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(44, 16)
        Me.LinkLabel3.TabIndex = 30
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Delete"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListView1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(36, 78)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowGroups = False
        Me.ListView1.Size = New System.Drawing.Size(428, 376)
        Me.ListView1.TabIndex = 28
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Lang"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Zone"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(30, 30)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(105, 33)
        Me.Label20.TabIndex = 27
        Me.Label20.Text = "Bin info"
        '
        'panelProcessing
        '
        Me.panelProcessing.BackColor = System.Drawing.Color.White
        Me.panelProcessing.Controls.Add(Me.procStatus)
        Me.panelProcessing.Controls.Add(Me.Label21)
        Me.panelProcessing.Location = New System.Drawing.Point(1169, 520)
        Me.panelProcessing.Name = "panelProcessing"
        Me.panelProcessing.Size = New System.Drawing.Size(500, 500)
        Me.panelProcessing.TabIndex = 26
        '
        'procStatus
        '
        Me.procStatus.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.procStatus.ForeColor = System.Drawing.Color.Black
        Me.procStatus.Location = New System.Drawing.Point(32, 78)
        Me.procStatus.Name = "procStatus"
        Me.procStatus.Size = New System.Drawing.Size(434, 83)
        Me.procStatus.TabIndex = 29
        Me.procStatus.Text = "processing status..."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(30, 30)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(165, 33)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Processing..."
        '
        'MainWindow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LavenderBlush
        Me.ClientSize = New System.Drawing.Size(705, 565)
        Me.Controls.Add(Me.panelProcessing)
        Me.Controls.Add(Me.panelBINinfo)
        Me.Controls.Add(Me.NavigationPanel)
        Me.Controls.Add(Me.panelSettings)
        Me.Controls.Add(Me.panelLOADING)
        Me.Controls.Add(Me.panelDiskInfo)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "MainWindow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.panelDiskInfo.ResumeLayout(False)
        Me.panelDiskInfo.PerformLayout()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelLOADING.ResumeLayout(False)
        Me.panelLOADING.PerformLayout()
        Me.panelSettings.ResumeLayout(False)
        Me.panelSettings.PerformLayout()
        Me.panelBINinfo.ResumeLayout(False)
        Me.panelBINinfo.PerformLayout()
        Me.panelProcessing.ResumeLayout(False)
        Me.panelProcessing.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelDiskInfo As System.Windows.Forms.Panel
    Friend WithEvents panelLOADING As System.Windows.Forms.Panel
    Friend WithEvents LoadDB As System.Windows.Forms.Timer
    Friend WithEvents DiskL As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents statusLoading As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents panelSettings As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents NavigationPanel As System.Windows.Forms.Panel
    Friend WithEvents DiskGUID As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents panelBINinfo As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents panelProcessing As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents procStatus As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button3 As System.Windows.Forms.Button

End Class
