Partial Friend Class MySAN
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> <System.Diagnostics.DebuggerNonUserCode()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MySAN))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._aboutframe_6 = New System.Windows.Forms.GroupBox
        Me.selectedmysanhost = New System.Windows.Forms.TextBox
        Me.currentlyassignedhost = New System.Windows.Forms.TextBox
        Me.legalLabel = New System.Windows.Forms.Label
        Me.copyRights = New System.Windows.Forms.Label
        Me.MibenixImage = New System.Windows.Forms.PictureBox
        Me.supporLabel = New System.Windows.Forms.Label
        Me.SupportLinkLabel = New System.Windows.Forms.Label
        Me.storageLabel = New System.Windows.Forms.Label
        Me.mibenixLinkLabel = New System.Windows.Forms.Label
        Me.CityLabel = New System.Windows.Forms.Label
        Me.AreaLabel = New System.Windows.Forms.Label
        Me.CompanyNameLabel = New System.Windows.Forms.Label
        Me.YearLabel = New System.Windows.Forms.Label
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.iscciLabel = New System.Windows.Forms.Label
        Me.NameLabel = New System.Windows.Forms.Label
        Me.Diskmanagement = New System.Windows.Forms.Button
        Me.refresh_general = New System.Windows.Forms.Button
        Me.targetRemoveButton = New System.Windows.Forms.Button
        Me.targetAddButton = New System.Windows.Forms.Button
        Me._availableTargetsFrame_4 = New System.Windows.Forms.GroupBox
        Me.targetsListView = New System.Windows.Forms.ListView
        Me._targetsListView_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._targetsListView_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._targetsListView_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._targetsListView_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me.Label14 = New System.Windows.Forms.Label
        Me.refresh1 = New System.Windows.Forms.Button
        Me.SettingButton = New System.Windows.Forms.Button
        Me._connectionSettingFrame_0 = New System.Windows.Forms.GroupBox
        Me.AdapterListView = New System.Windows.Forms.ListView
        Me._AdapterListView_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._AdapterListView_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._AdapterListView_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me.List1 = New System.Windows.Forms.ListBox
        Me.AdapterLabel = New System.Windows.Forms.Label
        Me._assignedTargetsFrame_3 = New System.Windows.Forms.GroupBox
        Me.assignedTargetsListView = New System.Windows.Forms.ListView
        Me._assignedTargetsListView_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._assignedTargetsListView_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me._assignedTargetsListView_ColumnHeader_3 = New System.Windows.Forms.ColumnHeader
        Me._assignedTargetsListView_ColumnHeader_4 = New System.Windows.Forms.ColumnHeader
        Me.Label22 = New System.Windows.Forms.Label
        Me.offradio = New System.Windows.Forms.RadioButton
        Me.onRadio = New System.Windows.Forms.RadioButton
        Me._mysanStatusframe_1 = New System.Windows.Forms.GroupBox
        Me.onImage = New System.Windows.Forms.PictureBox
        Me.offImage = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.addHostButton = New System.Windows.Forms.Button
        Me.Remove = New System.Windows.Forms.Button
        Me._configuredHostsFrame_2 = New System.Windows.Forms.GroupBox
        Me.hostListView = New System.Windows.Forms.ListView
        Me._hostListView_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me.List2 = New System.Windows.Forms.ListBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Command3 = New System.Windows.Forms.Button
        Me._accessControlFrame_5 = New System.Windows.Forms.GroupBox
        Me.hostDropDown = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Cancelbutton_Renamed = New System.Windows.Forms.Button
        Me.Okbutton = New System.Windows.Forms.Button
        Me.mysanTabStrip = New AxComctlLib.AxTabStrip
        Me.Label13 = New System.Windows.Forms.Label
        Me.aboutframe = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.accessControlFrame = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.assignedTargetsFrame = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.availableTargetsFrame = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.configuredHostsFrame = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.connectionSettingFrame = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.mysanStatusframe = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me._aboutframe_6.SuspendLayout()
        CType(Me.MibenixImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._availableTargetsFrame_4.SuspendLayout()
        Me._connectionSettingFrame_0.SuspendLayout()
        Me._assignedTargetsFrame_3.SuspendLayout()
        Me._mysanStatusframe_1.SuspendLayout()
        CType(Me.onImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.offImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._configuredHostsFrame_2.SuspendLayout()
        Me._accessControlFrame_5.SuspendLayout()
        CType(Me.mysanTabStrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.aboutframe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.accessControlFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.assignedTargetsFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.availableTargetsFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.configuredHostsFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.connectionSettingFrame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mysanStatusframe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_aboutframe_6
        '
        Me._aboutframe_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._aboutframe_6.Controls.Add(Me.selectedmysanhost)
        Me._aboutframe_6.Controls.Add(Me.currentlyassignedhost)
        Me._aboutframe_6.Controls.Add(Me.legalLabel)
        Me._aboutframe_6.Controls.Add(Me.copyRights)
        Me._aboutframe_6.Controls.Add(Me.MibenixImage)
        Me._aboutframe_6.Controls.Add(Me.supporLabel)
        Me._aboutframe_6.Controls.Add(Me.SupportLinkLabel)
        Me._aboutframe_6.Controls.Add(Me.storageLabel)
        Me._aboutframe_6.Controls.Add(Me.mibenixLinkLabel)
        Me._aboutframe_6.Controls.Add(Me.CityLabel)
        Me._aboutframe_6.Controls.Add(Me.AreaLabel)
        Me._aboutframe_6.Controls.Add(Me.CompanyNameLabel)
        Me._aboutframe_6.Controls.Add(Me.YearLabel)
        Me._aboutframe_6.Controls.Add(Me.VersionLabel)
        Me._aboutframe_6.Controls.Add(Me.iscciLabel)
        Me._aboutframe_6.Controls.Add(Me.NameLabel)
        Me._aboutframe_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._aboutframe_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.aboutframe.SetIndex(Me._aboutframe_6, CType(6, Short))
        Me._aboutframe_6.Location = New System.Drawing.Point(16, 42)
        Me._aboutframe_6.Name = "_aboutframe_6"
        Me._aboutframe_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._aboutframe_6.Size = New System.Drawing.Size(375, 353)
        Me._aboutframe_6.TabIndex = 36
        Me._aboutframe_6.TabStop = False
        Me._aboutframe_6.Visible = False
        '
        'selectedmysanhost
        '
        Me.selectedmysanhost.Location = New System.Drawing.Point(340, 26)
        Me.selectedmysanhost.Name = "selectedmysanhost"
        Me.selectedmysanhost.Size = New System.Drawing.Size(13, 20)
        Me.selectedmysanhost.TabIndex = 52
        Me.selectedmysanhost.Visible = False
        '
        'currentlyassignedhost
        '
        Me.currentlyassignedhost.Location = New System.Drawing.Point(312, 25)
        Me.currentlyassignedhost.Name = "currentlyassignedhost"
        Me.currentlyassignedhost.Size = New System.Drawing.Size(17, 20)
        Me.currentlyassignedhost.TabIndex = 51
        Me.currentlyassignedhost.Visible = False
        '
        'legalLabel
        '
        Me.legalLabel.BackColor = System.Drawing.Color.Transparent
        Me.legalLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.legalLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.legalLabel.ForeColor = System.Drawing.Color.Blue
        Me.legalLabel.Location = New System.Drawing.Point(140, 288)
        Me.legalLabel.Name = "legalLabel"
        Me.legalLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.legalLabel.Size = New System.Drawing.Size(86, 17)
        Me.legalLabel.TabIndex = 49
        Me.legalLabel.Text = "Legal Notice"
        Me.legalLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'copyRights
        '
        Me.copyRights.BackColor = System.Drawing.Color.Transparent
        Me.copyRights.Cursor = System.Windows.Forms.Cursors.Default
        Me.copyRights.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.copyRights.ForeColor = System.Drawing.SystemColors.ControlText
        Me.copyRights.Location = New System.Drawing.Point(26, 272)
        Me.copyRights.Name = "copyRights"
        Me.copyRights.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.copyRights.Size = New System.Drawing.Size(329, 16)
        Me.copyRights.TabIndex = 48
        Me.copyRights.Text = "Copyright © 2006  Mibenix Storage Corp.  All rights reserved."
        Me.copyRights.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MibenixImage
        '
        Me.MibenixImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.MibenixImage.Image = CType(resources.GetObject("MibenixImage.Image"), System.Drawing.Image)
        Me.MibenixImage.Location = New System.Drawing.Point(24, 32)
        Me.MibenixImage.Name = "MibenixImage"
        Me.MibenixImage.Size = New System.Drawing.Size(48, 48)
        Me.MibenixImage.TabIndex = 50
        Me.MibenixImage.TabStop = False
        '
        'supporLabel
        '
        Me.supporLabel.BackColor = System.Drawing.Color.Transparent
        Me.supporLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.supporLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.supporLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.supporLabel.Location = New System.Drawing.Point(16, 224)
        Me.supporLabel.Name = "supporLabel"
        Me.supporLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.supporLabel.Size = New System.Drawing.Size(105, 17)
        Me.supporLabel.TabIndex = 47
        Me.supporLabel.Text = "Support :"
        Me.supporLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SupportLinkLabel
        '
        Me.SupportLinkLabel.AutoSize = True
        Me.SupportLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.SupportLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SupportLinkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SupportLinkLabel.ForeColor = System.Drawing.Color.Blue
        Me.SupportLinkLabel.Location = New System.Drawing.Point(120, 224)
        Me.SupportLinkLabel.Name = "SupportLinkLabel"
        Me.SupportLinkLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SupportLinkLabel.Size = New System.Drawing.Size(151, 13)
        Me.SupportLinkLabel.TabIndex = 46
        Me.SupportLinkLabel.Text = "www.mibenix.example/support"
        Me.SupportLinkLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'storageLabel
        '
        Me.storageLabel.BackColor = System.Drawing.Color.Transparent
        Me.storageLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.storageLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.storageLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.storageLabel.Location = New System.Drawing.Point(88, 208)
        Me.storageLabel.Name = "storageLabel"
        Me.storageLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.storageLabel.Size = New System.Drawing.Size(177, 17)
        Me.storageLabel.TabIndex = 45
        Me.storageLabel.Text = "Storage Networking for All™"
        Me.storageLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mibenixLinkLabel
        '
        Me.mibenixLinkLabel.AutoSize = True
        Me.mibenixLinkLabel.BackColor = System.Drawing.Color.Transparent
        Me.mibenixLinkLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.mibenixLinkLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mibenixLinkLabel.ForeColor = System.Drawing.Color.Blue
        Me.mibenixLinkLabel.Location = New System.Drawing.Point(129, 167)
        Me.mibenixLinkLabel.Name = "mibenixLinkLabel"
        Me.mibenixLinkLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.mibenixLinkLabel.Size = New System.Drawing.Size(111, 13)
        Me.mibenixLinkLabel.TabIndex = 44
        Me.mibenixLinkLabel.Text = "www.mibenix.example"
        Me.mibenixLinkLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CityLabel
        '
        Me.CityLabel.BackColor = System.Drawing.Color.Transparent
        Me.CityLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CityLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CityLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CityLabel.Location = New System.Drawing.Point(102, 151)
        Me.CityLabel.Name = "CityLabel"
        Me.CityLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CityLabel.Size = New System.Drawing.Size(169, 17)
        Me.CityLabel.TabIndex = 43
        Me.CityLabel.Text = "Springfield, ST 00000"
        Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'AreaLabel
        '
        Me.AreaLabel.BackColor = System.Drawing.Color.Transparent
        Me.AreaLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AreaLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AreaLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabel.Location = New System.Drawing.Point(94, 134)
        Me.AreaLabel.Name = "AreaLabel"
        Me.AreaLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AreaLabel.Size = New System.Drawing.Size(185, 17)
        Me.AreaLabel.TabIndex = 42
        Me.AreaLabel.Text = "100 Example Ave., Suite 1"
        Me.AreaLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CompanyNameLabel
        '
        Me.CompanyNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.CompanyNameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CompanyNameLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CompanyNameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CompanyNameLabel.Location = New System.Drawing.Point(104, 118)
        Me.CompanyNameLabel.Name = "CompanyNameLabel"
        Me.CompanyNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CompanyNameLabel.Size = New System.Drawing.Size(169, 17)
        Me.CompanyNameLabel.TabIndex = 41
        Me.CompanyNameLabel.Text = "Mibenix Storage Corp."
        Me.CompanyNameLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'YearLabel
        '
        Me.YearLabel.BackColor = System.Drawing.Color.Transparent
        Me.YearLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.YearLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.YearLabel.Location = New System.Drawing.Point(109, 89)
        Me.YearLabel.Name = "YearLabel"
        Me.YearLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.YearLabel.Size = New System.Drawing.Size(137, 17)
        Me.YearLabel.TabIndex = 40
        Me.YearLabel.Text = "June  2006"
        Me.YearLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'VersionLabel
        '
        Me.VersionLabel.BackColor = System.Drawing.Color.Transparent
        Me.VersionLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.VersionLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionLabel.Location = New System.Drawing.Point(88, 74)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VersionLabel.Size = New System.Drawing.Size(185, 17)
        Me.VersionLabel.TabIndex = 39
        Me.VersionLabel.Text = "Version: Release Candidate 1.5"
        Me.VersionLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'iscciLabel
        '
        Me.iscciLabel.BackColor = System.Drawing.Color.Transparent
        Me.iscciLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.iscciLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.iscciLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.iscciLabel.Location = New System.Drawing.Point(88, 46)
        Me.iscciLabel.Name = "iscciLabel"
        Me.iscciLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.iscciLabel.Size = New System.Drawing.Size(193, 17)
        Me.iscciLabel.TabIndex = 38
        Me.iscciLabel.Text = "iSCSI Storage Server Software"
        Me.iscciLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NameLabel
        '
        Me.NameLabel.BackColor = System.Drawing.Color.Transparent
        Me.NameLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.NameLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NameLabel.Location = New System.Drawing.Point(78, 32)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NameLabel.Size = New System.Drawing.Size(217, 25)
        Me.NameLabel.TabIndex = 37
        Me.NameLabel.Text = "MySAN™ for Windows Server 2003"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Diskmanagement
        '
        Me.Diskmanagement.BackColor = System.Drawing.SystemColors.Control
        Me.Diskmanagement.Cursor = System.Windows.Forms.Cursors.Default
        Me.Diskmanagement.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Diskmanagement.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Diskmanagement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Diskmanagement.Location = New System.Drawing.Point(189, 233)
        Me.Diskmanagement.Name = "Diskmanagement"
        Me.Diskmanagement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Diskmanagement.Size = New System.Drawing.Size(101, 25)
        Me.Diskmanagement.TabIndex = 35
        Me.Diskmanagement.Text = "Disk Management"
        Me.Diskmanagement.UseVisualStyleBackColor = False
        '
        'refresh_general
        '
        Me.refresh_general.BackColor = System.Drawing.SystemColors.Control
        Me.refresh_general.Cursor = System.Windows.Forms.Cursors.Default
        Me.refresh_general.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.refresh_general.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.refresh_general.ForeColor = System.Drawing.SystemColors.ControlText
        Me.refresh_general.Location = New System.Drawing.Point(298, 233)
        Me.refresh_general.Name = "refresh_general"
        Me.refresh_general.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.refresh_general.Size = New System.Drawing.Size(73, 25)
        Me.refresh_general.TabIndex = 31
        Me.refresh_general.Text = "Refresh"
        Me.refresh_general.UseVisualStyleBackColor = False
        '
        'targetRemoveButton
        '
        Me.targetRemoveButton.BackColor = System.Drawing.SystemColors.Control
        Me.targetRemoveButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.targetRemoveButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.targetRemoveButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targetRemoveButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.targetRemoveButton.Location = New System.Drawing.Point(107, 233)
        Me.targetRemoveButton.Name = "targetRemoveButton"
        Me.targetRemoveButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.targetRemoveButton.Size = New System.Drawing.Size(73, 25)
        Me.targetRemoveButton.TabIndex = 32
        Me.targetRemoveButton.Text = "Remove"
        Me.targetRemoveButton.UseVisualStyleBackColor = False
        '
        'targetAddButton
        '
        Me.targetAddButton.BackColor = System.Drawing.SystemColors.Control
        Me.targetAddButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.targetAddButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.targetAddButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targetAddButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.targetAddButton.Location = New System.Drawing.Point(26, 233)
        Me.targetAddButton.Name = "targetAddButton"
        Me.targetAddButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.targetAddButton.Size = New System.Drawing.Size(73, 25)
        Me.targetAddButton.TabIndex = 33
        Me.targetAddButton.Text = "Add"
        Me.targetAddButton.UseVisualStyleBackColor = False
        '
        '_availableTargetsFrame_4
        '
        Me._availableTargetsFrame_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._availableTargetsFrame_4.Controls.Add(Me.targetsListView)
        Me._availableTargetsFrame_4.Controls.Add(Me.Label14)
        Me._availableTargetsFrame_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._availableTargetsFrame_4.ForeColor = System.Drawing.Color.Black
        Me.availableTargetsFrame.SetIndex(Me._availableTargetsFrame_4, CType(4, Short))
        Me._availableTargetsFrame_4.Location = New System.Drawing.Point(16, 40)
        Me._availableTargetsFrame_4.Name = "_availableTargetsFrame_4"
        Me._availableTargetsFrame_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._availableTargetsFrame_4.Size = New System.Drawing.Size(375, 233)
        Me._availableTargetsFrame_4.TabIndex = 4
        Me._availableTargetsFrame_4.TabStop = False
        Me._availableTargetsFrame_4.Text = "Available Targets"
        Me._availableTargetsFrame_4.Visible = False
        '
        'targetsListView
        '
        Me.targetsListView.AllowColumnReorder = True
        Me.targetsListView.BackColor = System.Drawing.SystemColors.Window
        Me.targetsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._targetsListView_ColumnHeader_1, Me._targetsListView_ColumnHeader_2, Me._targetsListView_ColumnHeader_3, Me._targetsListView_ColumnHeader_4})
        Me.targetsListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.targetsListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.targetsListView.FullRowSelect = True
        Me.targetsListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.targetsListView.HideSelection = False
        Me.targetsListView.LabelWrap = False
        Me.targetsListView.Location = New System.Drawing.Point(10, 48)
        Me.targetsListView.MultiSelect = False
        Me.targetsListView.Name = "targetsListView"
        Me.targetsListView.Size = New System.Drawing.Size(345, 130)
        Me.targetsListView.TabIndex = 24
        Me.targetsListView.UseCompatibleStateImageBehavior = False
        Me.targetsListView.View = System.Windows.Forms.View.Details
        '
        '_targetsListView_ColumnHeader_1
        '
        Me._targetsListView_ColumnHeader_1.Text = "Drive"
        Me._targetsListView_ColumnHeader_1.Width = 40
        '
        '_targetsListView_ColumnHeader_2
        '
        Me._targetsListView_ColumnHeader_2.Text = "Volume Label"
        Me._targetsListView_ColumnHeader_2.Width = 87
        '
        '_targetsListView_ColumnHeader_3
        '
        Me._targetsListView_ColumnHeader_3.Text = "Capacity"
        Me._targetsListView_ColumnHeader_3.Width = 82
        '
        '_targetsListView_ColumnHeader_4
        '
        Me._targetsListView_ColumnHeader_4.Text = "Target Name"
        Me._targetsListView_ColumnHeader_4.Width = 115
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(8, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(385, 17)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Select volumes that will be available as iSCSI targets on the IP SAN."
        '
        'refresh1
        '
        Me.refresh1.BackColor = System.Drawing.SystemColors.Control
        Me.refresh1.Cursor = System.Windows.Forms.Cursors.Default
        Me.refresh1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.refresh1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.refresh1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.refresh1.Location = New System.Drawing.Point(303, 135)
        Me.refresh1.Name = "refresh1"
        Me.refresh1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.refresh1.Size = New System.Drawing.Size(81, 25)
        Me.refresh1.TabIndex = 29
        Me.refresh1.Text = "Refresh"
        Me.refresh1.UseVisualStyleBackColor = False
        '
        'SettingButton
        '
        Me.SettingButton.BackColor = System.Drawing.SystemColors.Control
        Me.SettingButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.SettingButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SettingButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SettingButton.Location = New System.Drawing.Point(303, 102)
        Me.SettingButton.Name = "SettingButton"
        Me.SettingButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SettingButton.Size = New System.Drawing.Size(81, 25)
        Me.SettingButton.TabIndex = 28
        Me.SettingButton.Text = "Settings"
        Me.SettingButton.UseVisualStyleBackColor = False
        '
        '_connectionSettingFrame_0
        '
        Me._connectionSettingFrame_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._connectionSettingFrame_0.Controls.Add(Me.AdapterListView)
        Me._connectionSettingFrame_0.Controls.Add(Me.List1)
        Me._connectionSettingFrame_0.Controls.Add(Me.AdapterLabel)
        Me._connectionSettingFrame_0.Font = New System.Drawing.Font("Arial", 8.0!)
        Me._connectionSettingFrame_0.ForeColor = System.Drawing.Color.Black
        Me.connectionSettingFrame.SetIndex(Me._connectionSettingFrame_0, CType(0, Short))
        Me._connectionSettingFrame_0.Location = New System.Drawing.Point(16, 40)
        Me._connectionSettingFrame_0.Name = "_connectionSettingFrame_0"
        Me._connectionSettingFrame_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._connectionSettingFrame_0.Size = New System.Drawing.Size(375, 185)
        Me._connectionSettingFrame_0.TabIndex = 1
        Me._connectionSettingFrame_0.TabStop = False
        Me._connectionSettingFrame_0.Text = "Connection Settings"
        '
        'AdapterListView
        '
        Me.AdapterListView.AccessibleRole = System.Windows.Forms.AccessibleRole.Row
        Me.AdapterListView.AllowColumnReorder = True
        Me.AdapterListView.BackColor = System.Drawing.SystemColors.Window
        Me.AdapterListView.CheckBoxes = True
        Me.AdapterListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._AdapterListView_ColumnHeader_1, Me._AdapterListView_ColumnHeader_2, Me._AdapterListView_ColumnHeader_3})
        Me.AdapterListView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdapterListView.ForeColor = System.Drawing.Color.Black
        Me.AdapterListView.FullRowSelect = True
        Me.AdapterListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.AdapterListView.LabelWrap = False
        Me.AdapterListView.Location = New System.Drawing.Point(10, 62)
        Me.AdapterListView.Name = "AdapterListView"
        Me.AdapterListView.Size = New System.Drawing.Size(265, 103)
        Me.AdapterListView.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.AdapterListView.TabIndex = 22
        Me.AdapterListView.UseCompatibleStateImageBehavior = False
        Me.AdapterListView.View = System.Windows.Forms.View.Details
        '
        '_AdapterListView_ColumnHeader_1
        '
        Me._AdapterListView_ColumnHeader_1.Text = ""
        Me._AdapterListView_ColumnHeader_1.Width = 25
        '
        '_AdapterListView_ColumnHeader_2
        '
        Me._AdapterListView_ColumnHeader_2.Text = "Adapter"
        Me._AdapterListView_ColumnHeader_2.Width = 115
        '
        '_AdapterListView_ColumnHeader_3
        '
        Me._AdapterListView_ColumnHeader_3.Text = "IP Address"
        Me._AdapterListView_ColumnHeader_3.Width = 95
        '
        'List1
        '
        Me.List1.BackColor = System.Drawing.SystemColors.Window
        Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List1.FormattingEnabled = True
        Me.List1.ItemHeight = 14
        Me.List1.Location = New System.Drawing.Point(40, 96)
        Me.List1.Name = "List1"
        Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List1.Size = New System.Drawing.Size(177, 18)
        Me.List1.TabIndex = 23
        '
        'AdapterLabel
        '
        Me.AdapterLabel.BackColor = System.Drawing.Color.Transparent
        Me.AdapterLabel.Cursor = System.Windows.Forms.Cursors.Default
        Me.AdapterLabel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AdapterLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AdapterLabel.Location = New System.Drawing.Point(8, 24)
        Me.AdapterLabel.Name = "AdapterLabel"
        Me.AdapterLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AdapterLabel.Size = New System.Drawing.Size(353, 33)
        Me.AdapterLabel.TabIndex = 8
        Me.AdapterLabel.Text = "Select the Ethernet adapter you want to use for making iSCSI" & Global.Microsoft.VisualBasic.vbCrLf & "targets available on the IP SAN. DHCP is not supported" & _
            "."
        '
        '_assignedTargetsFrame_3
        '
        Me._assignedTargetsFrame_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._assignedTargetsFrame_3.Controls.Add(Me.assignedTargetsListView)
        Me._assignedTargetsFrame_3.Controls.Add(Me.Label22)
        Me._assignedTargetsFrame_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._assignedTargetsFrame_3.ForeColor = System.Drawing.Color.Black
        Me.assignedTargetsFrame.SetIndex(Me._assignedTargetsFrame_3, CType(3, Short))
        Me._assignedTargetsFrame_3.Location = New System.Drawing.Point(16, 248)
        Me._assignedTargetsFrame_3.Name = "_assignedTargetsFrame_3"
        Me._assignedTargetsFrame_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._assignedTargetsFrame_3.Size = New System.Drawing.Size(375, 149)
        Me._assignedTargetsFrame_3.TabIndex = 3
        Me._assignedTargetsFrame_3.TabStop = False
        Me._assignedTargetsFrame_3.Text = "Assigned Targets"
        Me._assignedTargetsFrame_3.Visible = False
        '
        'assignedTargetsListView
        '
        Me.assignedTargetsListView.BackColor = System.Drawing.SystemColors.Window
        Me.assignedTargetsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._assignedTargetsListView_ColumnHeader_1, Me._assignedTargetsListView_ColumnHeader_2, Me._assignedTargetsListView_ColumnHeader_3, Me._assignedTargetsListView_ColumnHeader_4})
        Me.assignedTargetsListView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.assignedTargetsListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.assignedTargetsListView.FullRowSelect = True
        Me.assignedTargetsListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.assignedTargetsListView.Location = New System.Drawing.Point(10, 47)
        Me.assignedTargetsListView.Name = "assignedTargetsListView"
        Me.assignedTargetsListView.Size = New System.Drawing.Size(345, 82)
        Me.assignedTargetsListView.TabIndex = 25
        Me.assignedTargetsListView.UseCompatibleStateImageBehavior = False
        Me.assignedTargetsListView.View = System.Windows.Forms.View.Details
        '
        '_assignedTargetsListView_ColumnHeader_1
        '
        Me._assignedTargetsListView_ColumnHeader_1.Text = "Drive"
        Me._assignedTargetsListView_ColumnHeader_1.Width = 40
        '
        '_assignedTargetsListView_ColumnHeader_2
        '
        Me._assignedTargetsListView_ColumnHeader_2.Text = "Target Name"
        Me._assignedTargetsListView_ColumnHeader_2.Width = 163
        '
        '_assignedTargetsListView_ColumnHeader_3
        '
        Me._assignedTargetsListView_ColumnHeader_3.Text = "Capacity"
        Me._assignedTargetsListView_ColumnHeader_3.Width = 120
        '
        '_assignedTargetsListView_ColumnHeader_4
        '
        Me._assignedTargetsListView_ColumnHeader_4.Text = "Utilization"
        Me._assignedTargetsListView_ColumnHeader_4.Width = 0
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(8, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(393, 25)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "This table lists the volumes assigned to the selected host using iSCSI."
        '
        'offradio
        '
        Me.offradio.AutoCheck = False
        Me.offradio.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.offradio.Cursor = System.Windows.Forms.Cursors.Default
        Me.offradio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.offradio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.offradio.Location = New System.Drawing.Point(55, 327)
        Me.offradio.Name = "offradio"
        Me.offradio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.offradio.Size = New System.Drawing.Size(40, 23)
        Me.offradio.TabIndex = 10
        Me.offradio.Text = "Off"
        Me.offradio.UseVisualStyleBackColor = False
        '
        'onRadio
        '
        Me.onRadio.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.onRadio.Cursor = System.Windows.Forms.Cursors.Default
        Me.onRadio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.onRadio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.onRadio.Location = New System.Drawing.Point(55, 264)
        Me.onRadio.Name = "onRadio"
        Me.onRadio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.onRadio.Size = New System.Drawing.Size(128, 17)
        Me.onRadio.TabIndex = 11
        Me.onRadio.Text = "On [recommended]"
        Me.onRadio.UseVisualStyleBackColor = False
        '
        '_mysanStatusframe_1
        '
        Me._mysanStatusframe_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._mysanStatusframe_1.Controls.Add(Me.onImage)
        Me._mysanStatusframe_1.Controls.Add(Me.offImage)
        Me._mysanStatusframe_1.Controls.Add(Me.Label3)
        Me._mysanStatusframe_1.Controls.Add(Me.Label2)
        Me._mysanStatusframe_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._mysanStatusframe_1.ForeColor = System.Drawing.Color.Black
        Me.mysanStatusframe.SetIndex(Me._mysanStatusframe_1, CType(1, Short))
        Me._mysanStatusframe_1.Location = New System.Drawing.Point(16, 232)
        Me._mysanStatusframe_1.Name = "_mysanStatusframe_1"
        Me._mysanStatusframe_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._mysanStatusframe_1.Size = New System.Drawing.Size(375, 169)
        Me._mysanStatusframe_1.TabIndex = 9
        Me._mysanStatusframe_1.TabStop = False
        Me._mysanStatusframe_1.Text = "MySAN Status"
        '
        'onImage
        '
        Me.onImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.onImage.Image = CType(resources.GetObject("onImage.Image"), System.Drawing.Image)
        Me.onImage.Location = New System.Drawing.Point(32, 24)
        Me.onImage.Name = "onImage"
        Me.onImage.Size = New System.Drawing.Size(32, 32)
        Me.onImage.TabIndex = 0
        Me.onImage.TabStop = False
        '
        'offImage
        '
        Me.offImage.Cursor = System.Windows.Forms.Cursors.Default
        Me.offImage.Image = CType(resources.GetObject("offImage.Image"), System.Drawing.Image)
        Me.offImage.Location = New System.Drawing.Point(32, 88)
        Me.offImage.Name = "offImage"
        Me.offImage.Size = New System.Drawing.Size(32, 32)
        Me.offImage.TabIndex = 1
        Me.offImage.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(60, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(265, 33)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "This button disables the MySAN service. If selected, any current iSCSI sessions wi" & _
            "ll be disconnected."
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(60, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(277, 33)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "This button enables the MySAN service and allows hosts to login to iSCSI targets." & _
            ""
        '
        'addHostButton
        '
        Me.addHostButton.BackColor = System.Drawing.SystemColors.Control
        Me.addHostButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.addHostButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.addHostButton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.addHostButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.addHostButton.Location = New System.Drawing.Point(215, 209)
        Me.addHostButton.Name = "addHostButton"
        Me.addHostButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.addHostButton.Size = New System.Drawing.Size(73, 25)
        Me.addHostButton.TabIndex = 34
        Me.addHostButton.Text = "Add"
        Me.addHostButton.UseVisualStyleBackColor = False
        '
        'Remove
        '
        Me.Remove.BackColor = System.Drawing.SystemColors.Control
        Me.Remove.Cursor = System.Windows.Forms.Cursors.Default
        Me.Remove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Remove.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Remove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Remove.Location = New System.Drawing.Point(299, 209)
        Me.Remove.Name = "Remove"
        Me.Remove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Remove.Size = New System.Drawing.Size(73, 25)
        Me.Remove.TabIndex = 30
        Me.Remove.Text = "Remove"
        Me.Remove.UseVisualStyleBackColor = False
        '
        '_configuredHostsFrame_2
        '
        Me._configuredHostsFrame_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._configuredHostsFrame_2.Controls.Add(Me.hostListView)
        Me._configuredHostsFrame_2.Controls.Add(Me.List2)
        Me._configuredHostsFrame_2.Controls.Add(Me.Label21)
        Me._configuredHostsFrame_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._configuredHostsFrame_2.ForeColor = System.Drawing.Color.Black
        Me.configuredHostsFrame.SetIndex(Me._configuredHostsFrame_2, CType(2, Short))
        Me._configuredHostsFrame_2.Location = New System.Drawing.Point(16, 40)
        Me._configuredHostsFrame_2.Name = "_configuredHostsFrame_2"
        Me._configuredHostsFrame_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._configuredHostsFrame_2.Size = New System.Drawing.Size(375, 204)
        Me._configuredHostsFrame_2.TabIndex = 2
        Me._configuredHostsFrame_2.TabStop = False
        Me._configuredHostsFrame_2.Text = "Configured Hosts"
        Me._configuredHostsFrame_2.Visible = False
        '
        'hostListView
        '
        Me.hostListView.BackColor = System.Drawing.SystemColors.Window
        Me.hostListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._hostListView_ColumnHeader_1})
        Me.hostListView.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hostListView.ForeColor = System.Drawing.SystemColors.WindowText
        Me.hostListView.FullRowSelect = True
        Me.hostListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.hostListView.HideSelection = False
        Me.hostListView.LabelWrap = False
        Me.hostListView.Location = New System.Drawing.Point(10, 48)
        Me.hostListView.MultiSelect = False
        Me.hostListView.Name = "hostListView"
        Me.hostListView.Size = New System.Drawing.Size(345, 115)
        Me.hostListView.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.hostListView.TabIndex = 26
        Me.hostListView.UseCompatibleStateImageBehavior = False
        Me.hostListView.View = System.Windows.Forms.View.Details
        '
        '_hostListView_ColumnHeader_1
        '
        Me._hostListView_ColumnHeader_1.Text = "Initiator Node Name"
        Me._hostListView_ColumnHeader_1.Width = 323
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.FormattingEnabled = True
        Me.List2.ItemHeight = 14
        Me.List2.Location = New System.Drawing.Point(64, 48)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(209, 44)
        Me.List2.TabIndex = 14
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(8, 24)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(347, 17)
        Me.Label21.TabIndex = 19
        Me.Label21.Text = "Add or remove hosts that will access iSCSI targets on the IP SAN."
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Command3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(296, 176)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(81, 25)
        Me.Command3.TabIndex = 27
        Me.Command3.Text = "OK"
        Me.Command3.UseVisualStyleBackColor = False
        '
        '_accessControlFrame_5
        '
        Me._accessControlFrame_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(245, Byte), Integer))
        Me._accessControlFrame_5.Controls.Add(Me.hostDropDown)
        Me._accessControlFrame_5.Controls.Add(Me.Label16)
        Me._accessControlFrame_5.Controls.Add(Me.Label15)
        Me._accessControlFrame_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._accessControlFrame_5.ForeColor = System.Drawing.Color.Black
        Me.accessControlFrame.SetIndex(Me._accessControlFrame_5, CType(5, Short))
        Me._accessControlFrame_5.Location = New System.Drawing.Point(16, 280)
        Me._accessControlFrame_5.Name = "_accessControlFrame_5"
        Me._accessControlFrame_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._accessControlFrame_5.Size = New System.Drawing.Size(375, 121)
        Me._accessControlFrame_5.TabIndex = 5
        Me._accessControlFrame_5.TabStop = False
        Me._accessControlFrame_5.Text = "Access Control"
        Me._accessControlFrame_5.Visible = False
        '
        'hostDropDown
        '
        Me.hostDropDown.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.hostDropDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.hostDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.hostDropDown.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hostDropDown.ForeColor = System.Drawing.SystemColors.WindowText
        Me.hostDropDown.FormattingEnabled = True
        Me.hostDropDown.Location = New System.Drawing.Point(112, 72)
        Me.hostDropDown.Name = "hostDropDown"
        Me.hostDropDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.hostDropDown.Size = New System.Drawing.Size(241, 22)
        Me.hostDropDown.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(8, 75)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(105, 17)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Host with Access :"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(345, 33)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Select which host will have exclusive access to the currently selected iSCSI targe" & _
            "t above."
        '
        'Cancelbutton_Renamed
        '
        Me.Cancelbutton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.Cancelbutton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancelbutton_Renamed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Cancelbutton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancelbutton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancelbutton_Renamed.Location = New System.Drawing.Point(318, 415)
        Me.Cancelbutton_Renamed.Name = "Cancelbutton_Renamed"
        Me.Cancelbutton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancelbutton_Renamed.Size = New System.Drawing.Size(81, 25)
        Me.Cancelbutton_Renamed.TabIndex = 7
        Me.Cancelbutton_Renamed.Text = "Cancel"
        Me.Cancelbutton_Renamed.UseVisualStyleBackColor = False
        '
        'Okbutton
        '
        Me.Okbutton.BackColor = System.Drawing.SystemColors.Control
        Me.Okbutton.Cursor = System.Windows.Forms.Cursors.Default
        Me.Okbutton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Okbutton.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Okbutton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Okbutton.Location = New System.Drawing.Point(219, 415)
        Me.Okbutton.Name = "Okbutton"
        Me.Okbutton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Okbutton.Size = New System.Drawing.Size(81, 25)
        Me.Okbutton.TabIndex = 6
        Me.Okbutton.Text = "OK"
        Me.Okbutton.UseVisualStyleBackColor = False
        '
        'mysanTabStrip
        '
        Me.mysanTabStrip.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.mysanTabStrip.Location = New System.Drawing.Point(8, 8)
        Me.mysanTabStrip.Name = "mysanTabStrip"
        Me.mysanTabStrip.OcxState = CType(resources.GetObject("mysanTabStrip.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mysanTabStrip.Size = New System.Drawing.Size(391, 401)
        Me.mysanTabStrip.TabIndex = 37
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(120, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(225, 145)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Label13"
        '
        'MySAN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(408, 444)
        Me.Controls.Add(Me._aboutframe_6)
        Me.Controls.Add(Me.Diskmanagement)
        Me.Controls.Add(Me.refresh_general)
        Me.Controls.Add(Me.targetRemoveButton)
        Me.Controls.Add(Me.targetAddButton)
        Me.Controls.Add(Me._availableTargetsFrame_4)
        Me.Controls.Add(Me.refresh1)
        Me.Controls.Add(Me.SettingButton)
        Me.Controls.Add(Me._connectionSettingFrame_0)
        Me.Controls.Add(Me._assignedTargetsFrame_3)
        Me.Controls.Add(Me.offradio)
        Me.Controls.Add(Me.onRadio)
        Me.Controls.Add(Me._mysanStatusframe_1)
        Me.Controls.Add(Me.addHostButton)
        Me.Controls.Add(Me.Remove)
        Me.Controls.Add(Me._configuredHostsFrame_2)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me._accessControlFrame_5)
        Me.Controls.Add(Me.Cancelbutton_Renamed)
        Me.Controls.Add(Me.Okbutton)
        Me.Controls.Add(Me.mysanTabStrip)
        Me.Controls.Add(Me.Label13)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(10, 37)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MySAN"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mibenix MySAN"
        Me._aboutframe_6.ResumeLayout(False)
        Me._aboutframe_6.PerformLayout()
        CType(Me.MibenixImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me._availableTargetsFrame_4.ResumeLayout(False)
        Me._connectionSettingFrame_0.ResumeLayout(False)
        Me._assignedTargetsFrame_3.ResumeLayout(False)
        Me._mysanStatusframe_1.ResumeLayout(False)
        CType(Me.onImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.offImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me._configuredHostsFrame_2.ResumeLayout(False)
        Me._accessControlFrame_5.ResumeLayout(False)
        CType(Me.mysanTabStrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.aboutframe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.accessControlFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.assignedTargetsFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.availableTargetsFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.configuredHostsFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.connectionSettingFrame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mysanStatusframe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
