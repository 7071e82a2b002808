Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupAddPrograms, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupAID, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupNetwork, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupDateAndTime, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupPersonalization, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupMouse, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup7 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupKeyboard, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup8 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupPrinters, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup9 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupSound, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup10 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupVideo, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup11 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupDisplay, System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup12 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(My.Resources.strListViewGroupSystem, System.Windows.Forms.HorizontalAlignment.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.rbHide = New System.Windows.Forms.RadioButton()
        Me.rbShowOnly = New System.Windows.Forms.RadioButton()
        Me.btnXHide = New DevComponents.DotNetBar.ButtonX()
        Me.btnXShowOnly = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRestore = New DevComponents.DotNetBar.ButtonX()
        Me.tbxFind = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TimerFindText = New System.Windows.Forms.Timer(Me.components)
        Me.btnxExecute = New DevComponents.DotNetBar.ButtonX()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnxCreateShortcut = New DevComponents.DotNetBar.ButtonX()
        Me.sbToggle = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.btnXOpenSettings = New DevComponents.DotNetBar.ButtonX()
        Me.SuperTabControl1 = New DevComponents.DotNetBar.SuperTabControl()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.atSettingItems = New DevComponents.AdvTree.AdvTree()
        Me.chName = New DevComponents.AdvTree.ColumnHeader()
        Me.chURI = New DevComponents.AdvTree.ColumnHeader()
        Me.chStatus = New DevComponents.AdvTree.ColumnHeader()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.sbHelp = New DevComponents.DotNetBar.Controls.SymbolBox()
        Me.stiSettings = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.livControlPanel = New System.Windows.Forms.ListView()
        Me.CHDefault = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHKey = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHInfoTip = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHLocalizedString = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHApplicationName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCategory = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHTasksFileUrl = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHDefaultIcon = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CHCommand = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ilCP = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbNoControlPanel = New System.Windows.Forms.CheckBox()
        Me.lblRedTip = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnXOpenCP = New DevComponents.DotNetBar.ButtonX()
        Me.btnXRefreshCP = New DevComponents.DotNetBar.ButtonX()
        Me.btnXDeleteCP = New DevComponents.DotNetBar.ButtonX()
        Me.btnXHideCP = New DevComponents.DotNetBar.ButtonX()
        Me.btnXAddCP = New DevComponents.DotNetBar.ButtonX()
        Me.biAdvancedUserAccounts = New DevComponents.DotNetBar.ButtonItem()
        Me.biLocalGroupPolicyEditor = New DevComponents.DotNetBar.ButtonItem()
        Me.biRegEditor = New DevComponents.DotNetBar.ButtonItem()
        Me.biSystemConfiguration = New DevComponents.DotNetBar.ButtonItem()
        Me.biServices = New DevComponents.DotNetBar.ButtonItem()
        Me.biAllTasks = New DevComponents.DotNetBar.ButtonItem()
        Me.btnXExecuteCP = New DevComponents.DotNetBar.ButtonX()
        Me.stiControlPanel = New DevComponents.DotNetBar.SuperTabItem()
        Me.BalloonTip1 = New DevComponents.DotNetBar.BalloonTip()
        Me.Panel1.SuspendLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControl1.SuspendLayout()
        Me.SuperTabControlPanel1.SuspendLayout()
        CType(Me.atSettingItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuperTabControlPanel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbHide
        '
        Me.rbHide.AutoSize = True
        Me.rbHide.Checked = True
        Me.rbHide.Location = New System.Drawing.Point(9, 8)
        Me.rbHide.Name = "rbHide"
        Me.rbHide.Size = New System.Drawing.Size(84, 19)
        Me.rbHide.TabIndex = 1
        Me.rbHide.TabStop = True
        Me.rbHide.Text = My.Resources.strRadioButtonHide
        Me.rbHide.UseVisualStyleBackColor = False
        '
        'rbShowOnly
        '
        Me.rbShowOnly.AutoSize = True
        Me.rbShowOnly.Location = New System.Drawing.Point(109, 8)
        Me.rbShowOnly.Name = "rbShowOnly"
        Me.rbShowOnly.Size = New System.Drawing.Size(114, 19)
        Me.rbShowOnly.TabIndex = 2
        Me.rbShowOnly.Text = My.Resources.strRadioButtonShowOnly
        Me.rbShowOnly.UseVisualStyleBackColor = True
        '
        'btnXHide
        '
        Me.btnXHide.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXHide.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXHide.Location = New System.Drawing.Point(357, 6)
        Me.btnXHide.Name = "btnXHide"
        Me.btnXHide.Size = New System.Drawing.Size(86, 30)
        Me.btnXHide.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXHide.TabIndex = 4
        Me.btnXHide.Text = My.Resources.strRadioButtonHide
        '
        'btnXShowOnly
        '
        Me.btnXShowOnly.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXShowOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXShowOnly.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXShowOnly.Location = New System.Drawing.Point(448, 6)
        Me.btnXShowOnly.Name = "btnXShowOnly"
        Me.btnXShowOnly.Size = New System.Drawing.Size(86, 30)
        Me.btnXShowOnly.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXShowOnly.TabIndex = 6
        Me.btnXShowOnly.Text = My.Resources.strRadioButtonShowOnly
        '
        'btnXRestore
        '
        Me.btnXRestore.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRestore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXRestore.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXRestore.Location = New System.Drawing.Point(539, 6)
        Me.btnXRestore.Name = "btnXRestore"
        Me.btnXRestore.Size = New System.Drawing.Size(86, 30)
        Me.btnXRestore.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXRestore.TabIndex = 5
        Me.btnXRestore.Text = My.Resources.btnRestore
        '
        'tbxFind
        '
        Me.tbxFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbxFind.BackColor = System.Drawing.Color.White
        '
        '
        '
        Me.tbxFind.Border.Class = "TextBoxBorder"
        Me.tbxFind.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbxFind.ButtonCustom.Symbol = "61502"
        Me.tbxFind.ButtonCustom.SymbolColor = System.Drawing.Color.Green
        Me.tbxFind.ButtonCustom.Visible = True
        Me.tbxFind.DisabledBackColor = System.Drawing.Color.White
        Me.tbxFind.ForeColor = System.Drawing.Color.Black
        Me.tbxFind.Location = New System.Drawing.Point(629, 5)
        Me.tbxFind.Margin = New System.Windows.Forms.Padding(2)
        Me.tbxFind.Name = "tbxFind"
        Me.tbxFind.PreventEnterBeep = True
        Me.tbxFind.Size = New System.Drawing.Size(148, 23)
        Me.tbxFind.TabIndex = 0
        Me.tbxFind.WatermarkText = "Find Text"
        '
        'btnxExecute
        '
        Me.btnxExecute.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxExecute.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnxExecute.Location = New System.Drawing.Point(630, 6)
        Me.btnxExecute.Name = "btnxExecute"
        Me.btnxExecute.Size = New System.Drawing.Size(86, 30)
        Me.btnxExecute.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnxExecute.TabIndex = 3
        Me.btnxExecute.Text = My.Resources.btnRun
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnxCreateShortcut)
        Me.Panel1.Controls.Add(Me.sbToggle)
        Me.Panel1.Controls.Add(Me.btnXOpenSettings)
        Me.Panel1.Controls.Add(Me.btnxExecute)
        Me.Panel1.Controls.Add(Me.btnXHide)
        Me.Panel1.Controls.Add(Me.btnXRestore)
        Me.Panel1.Controls.Add(Me.btnXShowOnly)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 472)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(816, 43)
        Me.Panel1.TabIndex = 1
        '
        'btnxCreateShortcut
        '
        Me.btnxCreateShortcut.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnxCreateShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnxCreateShortcut.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnxCreateShortcut.Location = New System.Drawing.Point(721, 6)
        Me.btnxCreateShortcut.Name = "btnxCreateShortcut"
        Me.btnxCreateShortcut.Size = New System.Drawing.Size(86, 30)
        Me.btnxCreateShortcut.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnxCreateShortcut.TabIndex = 218
        Me.btnxCreateShortcut.Text = My.Resources.strCreateShortcut
        '
        'sbToggle
        '
        Me.sbToggle.BackColor = System.Drawing.Color.Transparent
        Me.sbToggle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbToggle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.sbToggle.Location = New System.Drawing.Point(9, 8)
        Me.sbToggle.Name = "sbToggle"
        Me.sbToggle.Size = New System.Drawing.Size(28, 28)
        Me.sbToggle.Symbol = ""
        Me.sbToggle.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.sbToggle.TabIndex = 217
        '
        'btnXOpenSettings
        '
        Me.btnXOpenSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOpenSettings.AutoSize = True
        Me.btnXOpenSettings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnXOpenSettings.BackColor = System.Drawing.Color.Transparent
        Me.btnXOpenSettings.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXOpenSettings.Location = New System.Drawing.Point(51, 4)
        Me.btnXOpenSettings.Name = "btnXOpenSettings"
        Me.btnXOpenSettings.Size = New System.Drawing.Size(123, 32)
        Me.btnXOpenSettings.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXOpenSettings.Symbol = ""
        Me.btnXOpenSettings.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnXOpenSettings.TabIndex = 215
        Me.btnXOpenSettings.Text = "Open Settings"
        Me.btnXOpenSettings.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'SuperTabControl1
        '
        '
        '
        '
        '
        '
        '
        Me.SuperTabControl1.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.SuperTabControl1.ControlBox.MenuBox.Name = ""
        Me.SuperTabControl1.ControlBox.Name = ""
        Me.SuperTabControl1.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabControl1.ControlBox.MenuBox, Me.SuperTabControl1.ControlBox.CloseBox})
        Me.SuperTabControl1.ControlBox.Visible = False
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel1)
        Me.SuperTabControl1.Controls.Add(Me.SuperTabControlPanel2)
        Me.SuperTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.SuperTabControl1.Name = "SuperTabControl1"
        Me.SuperTabControl1.ReorderTabsEnabled = True
        Me.SuperTabControl1.SelectedTabIndex = 0
        Me.SuperTabControl1.Size = New System.Drawing.Size(816, 555)
        Me.SuperTabControl1.TabHorizontalSpacing = 10
        Me.SuperTabControl1.TabIndex = 0
        Me.SuperTabControl1.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.stiSettings, Me.stiControlPanel})
        Me.SuperTabControl1.TabStyle = DevComponents.DotNetBar.eSuperTabStyle.Office2010BackstageBlue
        '
        'SuperTabControlPanel1
        '
        Me.SuperTabControlPanel1.Controls.Add(Me.atSettingItems)
        Me.SuperTabControlPanel1.Controls.Add(Me.Panel4)
        Me.SuperTabControlPanel1.Controls.Add(Me.Panel1)
        Me.SuperTabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel1.Location = New System.Drawing.Point(0, 40)
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        Me.SuperTabControlPanel1.Size = New System.Drawing.Size(816, 515)
        Me.SuperTabControlPanel1.TabIndex = 0
        Me.SuperTabControlPanel1.TabItem = Me.stiSettings
        '
        'atSettingItems
        '
        Me.atSettingItems.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.atSettingItems.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.atSettingItems.BackgroundStyle.Class = "TreeBorderKey"
        Me.atSettingItems.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.atSettingItems.Columns.Add(Me.chName)
        Me.atSettingItems.Columns.Add(Me.chURI)
        Me.atSettingItems.Columns.Add(Me.chStatus)
        Me.atSettingItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.atSettingItems.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.atSettingItems.Location = New System.Drawing.Point(0, 34)
        Me.atSettingItems.Name = "atSettingItems"
        Me.atSettingItems.NodesConnector = Me.NodeConnector1
        Me.atSettingItems.NodeStyle = Me.ElementStyle1
        Me.atSettingItems.PathSeparator = ";"
        Me.atSettingItems.Size = New System.Drawing.Size(816, 438)
        Me.atSettingItems.Styles.Add(Me.ElementStyle1)
        Me.atSettingItems.TabIndex = 3
        '
        'chName
        '
        Me.chName.Name = "chName"
        Me.chName.Text = "Name"
        Me.chName.Width.Absolute = 610
        '
        'chURI
        '
        Me.chURI.Name = "chURI"
        Me.chURI.Text = "URI"
        '
        'chStatus
        '
        Me.chStatus.Name = "chStatus"
        Me.chStatus.Text = "Status"
        Me.chStatus.Width.Absolute = 140
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Window
        Me.Panel4.Controls.Add(Me.sbHelp)
        Me.Panel4.Controls.Add(Me.rbHide)
        Me.Panel4.Controls.Add(Me.rbShowOnly)
        Me.Panel4.Controls.Add(Me.tbxFind)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(816, 34)
        Me.Panel4.TabIndex = 2
        '
        'sbHelp
        '
        Me.sbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbHelp.BackColor = System.Drawing.Color.Transparent
        Me.sbHelp.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sbHelp.Location = New System.Drawing.Point(783, 3)
        Me.sbHelp.Name = "sbHelp"
        Me.sbHelp.Size = New System.Drawing.Size(28, 28)
        Me.sbHelp.Symbol = ""
        Me.sbHelp.TabIndex = 217
        '
        'stiSettings
        '
        Me.stiSettings.AttachedControl = Me.SuperTabControlPanel1
        Me.stiSettings.GlobalItem = False
        Me.stiSettings.Name = "stiSettings"
        Me.stiSettings.Symbol = ""
        Me.stiSettings.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.stiSettings.Text = "Settings"
        '
        'SuperTabControlPanel2
        '
        Me.SuperTabControlPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.SuperTabControlPanel2.Controls.Add(Me.livControlPanel)
        Me.SuperTabControlPanel2.Controls.Add(Me.Panel3)
        Me.SuperTabControlPanel2.Controls.Add(Me.Panel2)
        Me.SuperTabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel2.Location = New System.Drawing.Point(0, 40)
        Me.SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        Me.SuperTabControlPanel2.Size = New System.Drawing.Size(816, 515)
        Me.SuperTabControlPanel2.TabIndex = 0
        Me.SuperTabControlPanel2.TabItem = Me.stiControlPanel
        '
        'livControlPanel
        '
        Me.livControlPanel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHDefault, Me.CHKey, Me.CHInfoTip, Me.CHLocalizedString, Me.CHApplicationName, Me.CHCategory, Me.CHTasksFileUrl, Me.CHDefaultIcon, Me.CHCommand})
        Me.livControlPanel.Dock = System.Windows.Forms.DockStyle.Fill
        ListViewGroup1.Header = My.Resources.strListViewGroupAddPrograms
        ListViewGroup1.Name = My.Resources.strListViewGroupAddPrograms
        ListViewGroup2.Header = My.Resources.strListViewGroupAID
        ListViewGroup2.Name = My.Resources.strListViewGroupAID
        ListViewGroup3.Header = My.Resources.strListViewGroupNetwork
        ListViewGroup3.Name = My.Resources.strListViewGroupNetwork
        ListViewGroup4.Header = My.Resources.strListViewGroupDateAndTime
        ListViewGroup4.Name = My.Resources.strListViewGroupDateAndTime
        ListViewGroup5.Header = My.Resources.strListViewGroupPersonalization
        ListViewGroup5.Name = My.Resources.strListViewGroupPersonalization
        ListViewGroup5.Tag = ""
        ListViewGroup6.Header = My.Resources.strListViewGroupMouse
        ListViewGroup6.Name = My.Resources.strListViewGroupMouse
        ListViewGroup7.Header = My.Resources.strListViewGroupKeyboard
        ListViewGroup7.Name = My.Resources.strListViewGroupKeyboard
        ListViewGroup8.Header = My.Resources.strListViewGroupPrinters
        ListViewGroup8.Name = My.Resources.strListViewGroupPrinters
        ListViewGroup9.Header = My.Resources.strListViewGroupSound
        ListViewGroup9.Name = My.Resources.strListViewGroupSound
        ListViewGroup10.Header = My.Resources.strListViewGroupVideo
        ListViewGroup10.Name = My.Resources.strListViewGroupVideo
        ListViewGroup11.Header = My.Resources.strListViewGroupDisplay
        ListViewGroup11.Name = My.Resources.strListViewGroupDisplay
        ListViewGroup12.Header = My.Resources.strListViewGroupSystem
        ListViewGroup12.Name = My.Resources.strListViewGroupSystem
        Me.livControlPanel.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4, ListViewGroup5, ListViewGroup6, ListViewGroup7, ListViewGroup8, ListViewGroup9, ListViewGroup10, ListViewGroup11, ListViewGroup12})
        Me.livControlPanel.HideSelection = False
        Me.livControlPanel.LargeImageList = Me.ilCP
        Me.livControlPanel.Location = New System.Drawing.Point(0, 36)
        Me.livControlPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.livControlPanel.MultiSelect = False
        Me.livControlPanel.Name = "livControlPanel"
        Me.livControlPanel.ShowItemToolTips = True
        Me.livControlPanel.Size = New System.Drawing.Size(816, 434)
        Me.livControlPanel.TabIndex = 1
        Me.livControlPanel.UseCompatibleStateImageBehavior = False
        '
        'CHDefault
        '
        Me.CHDefault.Text = "Default"
        Me.CHDefault.Width = 87
        '
        'CHKey
        '
        Me.CHKey.Text = "Hive Key"
        '
        'CHInfoTip
        '
        Me.CHInfoTip.Text = "Info Tip"
        '
        'CHLocalizedString
        '
        Me.CHLocalizedString.Text = "Localized String ID"
        '
        'CHApplicationName
        '
        Me.CHApplicationName.Text = "Application Name"
        Me.CHApplicationName.Width = 124
        '
        'CHCategory
        '
        Me.CHCategory.Text = "Category"
        Me.CHCategory.Width = 90
        '
        'CHTasksFileUrl
        '
        Me.CHTasksFileUrl.Text = "Tasks File URL"
        Me.CHTasksFileUrl.Width = 117
        '
        'CHDefaultIcon
        '
        Me.CHDefaultIcon.Text = "Default Icon"
        '
        'CHCommand
        '
        Me.CHCommand.Text = "Command"
        '
        'ilCP
        '
        Me.ilCP.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ilCP.ImageSize = New System.Drawing.Size(32, 32)
        Me.ilCP.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Window
        Me.Panel3.Controls.Add(Me.cbNoControlPanel)
        Me.Panel3.Controls.Add(Me.lblRedTip)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(816, 36)
        Me.Panel3.TabIndex = 0
        '
        'cbNoControlPanel
        '
        Me.cbNoControlPanel.AutoSize = True
        Me.cbNoControlPanel.BackColor = System.Drawing.Color.Transparent
        Me.cbNoControlPanel.Location = New System.Drawing.Point(9, 8)
        Me.cbNoControlPanel.Name = "cbNoControlPanel"
        Me.cbNoControlPanel.Size = New System.Drawing.Size(258, 19)
        Me.cbNoControlPanel.TabIndex = 0
        Me.cbNoControlPanel.Text = My.Resources.strCheckBoxNoControlPanel
        Me.cbNoControlPanel.UseVisualStyleBackColor = False
        '
        'lblRedTip
        '
        Me.lblRedTip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRedTip.BackColor = System.Drawing.Color.Transparent
        Me.lblRedTip.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lblRedTip.ForeColor = System.Drawing.Color.Red
        Me.lblRedTip.Location = New System.Drawing.Point(625, 6)
        Me.lblRedTip.Name = "lblRedTip"
        Me.lblRedTip.Size = New System.Drawing.Size(183, 21)
        Me.lblRedTip.TabIndex = 1
        Me.lblRedTip.Text = My.Resources.strLabelRedTip
        Me.lblRedTip.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnXOpenCP)
        Me.Panel2.Controls.Add(Me.btnXRefreshCP)
        Me.Panel2.Controls.Add(Me.btnXDeleteCP)
        Me.Panel2.Controls.Add(Me.btnXHideCP)
        Me.Panel2.Controls.Add(Me.btnXAddCP)
        Me.Panel2.Controls.Add(Me.btnXExecuteCP)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 470)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(816, 45)
        Me.Panel2.TabIndex = 2
        '
        'btnXOpenCP
        '
        Me.btnXOpenCP.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXOpenCP.AutoSize = True
        Me.btnXOpenCP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnXOpenCP.BackColor = System.Drawing.Color.Transparent
        Me.btnXOpenCP.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnXOpenCP.Location = New System.Drawing.Point(9, 6)
        Me.btnXOpenCP.Name = "btnXOpenCP"
        Me.btnXOpenCP.Size = New System.Drawing.Size(153, 32)
        Me.btnXOpenCP.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.btnXOpenCP.Symbol = ""
        Me.btnXOpenCP.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.btnXOpenCP.TabIndex = 216
        Me.btnXOpenCP.Text = "Open Control Panel"
        Me.btnXOpenCP.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Left
        '
        'btnXRefreshCP
        '
        Me.btnXRefreshCP.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXRefreshCP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXRefreshCP.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXRefreshCP.Location = New System.Drawing.Point(358, 7)
        Me.btnXRefreshCP.Name = "btnXRefreshCP"
        Me.btnXRefreshCP.Size = New System.Drawing.Size(86, 30)
        Me.btnXRefreshCP.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.btnXRefreshCP.TabIndex = 0
        Me.btnXRefreshCP.Tag = ""
        Me.btnXRefreshCP.Text = My.Resources.btnRefresh
        '
        'btnXDeleteCP
        '
        Me.btnXDeleteCP.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXDeleteCP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXDeleteCP.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXDeleteCP.Enabled = False
        Me.btnXDeleteCP.Location = New System.Drawing.Point(722, 7)
        Me.btnXDeleteCP.Name = "btnXDeleteCP"
        Me.btnXDeleteCP.Size = New System.Drawing.Size(86, 30)
        Me.btnXDeleteCP.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.btnXDeleteCP.TabIndex = 4
        Me.btnXDeleteCP.Text = My.Resources.strDeleteCP
        '
        'btnXHideCP
        '
        Me.btnXHideCP.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXHideCP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXHideCP.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXHideCP.Enabled = False
        Me.btnXHideCP.Location = New System.Drawing.Point(631, 7)
        Me.btnXHideCP.Name = "btnXHideCP"
        Me.btnXHideCP.Size = New System.Drawing.Size(86, 30)
        Me.btnXHideCP.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.btnXHideCP.TabIndex = 3
        Me.btnXHideCP.Tag = My.Resources.strRadioButtonHide
        Me.btnXHideCP.Text = My.Resources.strRadioButtonHide
        '
        'btnXAddCP
        '
        Me.btnXAddCP.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXAddCP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXAddCP.AutoExpandOnClick = True
        Me.btnXAddCP.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXAddCP.Location = New System.Drawing.Point(449, 7)
        Me.btnXAddCP.Name = "btnXAddCP"
        Me.btnXAddCP.Size = New System.Drawing.Size(86, 30)
        Me.btnXAddCP.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.btnXAddCP.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAdvancedUserAccounts, Me.biLocalGroupPolicyEditor, Me.biRegEditor, Me.biSystemConfiguration, Me.biServices, Me.biAllTasks})
        Me.btnXAddCP.TabIndex = 1
        Me.btnXAddCP.Tag = ""
        Me.btnXAddCP.Text = My.Resources.btnAdd
        '
        'biAdvancedUserAccounts
        '
        Me.biAdvancedUserAccounts.GlobalItem = False
        Me.biAdvancedUserAccounts.Name = "biAdvancedUserAccounts"
        Me.biAdvancedUserAccounts.Text = My.Resources.strAdvancedUserAccounts
        '
        'biLocalGroupPolicyEditor
        '
        Me.biLocalGroupPolicyEditor.GlobalItem = False
        Me.biLocalGroupPolicyEditor.Name = "biLocalGroupPolicyEditor"
        Me.biLocalGroupPolicyEditor.Text = My.Resources.strLocalGroupPolicyEditor
        '
        'biRegEditor
        '
        Me.biRegEditor.GlobalItem = False
        Me.biRegEditor.Name = "biRegEditor"
        Me.biRegEditor.Text = My.Resources.strRegistryEditor
        '
        'biSystemConfiguration
        '
        Me.biSystemConfiguration.GlobalItem = False
        Me.biSystemConfiguration.Name = "biSystemConfiguration"
        Me.biSystemConfiguration.Text = My.Resources.strSystemConfiguration
        '
        'biServices
        '
        Me.biServices.GlobalItem = False
        Me.biServices.Name = "biServices"
        Me.biServices.Text = My.Resources.strServices
        '
        'biAllTasks
        '
        Me.biAllTasks.GlobalItem = False
        Me.biAllTasks.Name = "biAllTasks"
        Me.biAllTasks.Text = My.Resources.strAllTasks
        '
        'btnXExecuteCP
        '
        Me.btnXExecuteCP.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXExecuteCP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXExecuteCP.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXExecuteCP.Enabled = False
        Me.btnXExecuteCP.Location = New System.Drawing.Point(540, 7)
        Me.btnXExecuteCP.Name = "btnXExecuteCP"
        Me.btnXExecuteCP.Size = New System.Drawing.Size(86, 30)
        Me.btnXExecuteCP.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.btnXExecuteCP.TabIndex = 2
        Me.btnXExecuteCP.Tag = ""
        Me.btnXExecuteCP.Text = My.Resources.btnRun
        '
        'stiControlPanel
        '
        Me.stiControlPanel.AttachedControl = Me.SuperTabControlPanel2
        Me.stiControlPanel.GlobalItem = False
        Me.stiControlPanel.Name = "stiControlPanel"
        Me.stiControlPanel.Symbol = ""
        Me.stiControlPanel.SymbolSet = DevComponents.DotNetBar.eSymbolSet.Material
        Me.stiControlPanel.Text = "Control Panel"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(816, 555)
        Me.Controls.Add(Me.SuperTabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings Security"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.SuperTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControl1.ResumeLayout(False)
        Me.SuperTabControlPanel1.ResumeLayout(False)
        CType(Me.atSettingItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.SuperTabControlPanel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rbHide As System.Windows.Forms.RadioButton
    Friend WithEvents rbShowOnly As System.Windows.Forms.RadioButton
    Friend WithEvents btnXHide As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXShowOnly As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXRestore As DevComponents.DotNetBar.ButtonX
    Private WithEvents tbxFind As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TimerFindText As System.Windows.Forms.Timer
    Friend WithEvents btnxExecute As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SuperTabControl1 As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents stiSettings As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents livControlPanel As System.Windows.Forms.ListView
    Friend WithEvents CHDefault As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHKey As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHInfoTip As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHLocalizedString As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHApplicationName As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHCategory As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHTasksFileUrl As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHDefaultIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHCommand As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cbNoControlPanel As System.Windows.Forms.CheckBox
    Friend WithEvents lblRedTip As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnXRefreshCP As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXDeleteCP As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXHideCP As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXAddCP As DevComponents.DotNetBar.ButtonX
    Friend WithEvents biAdvancedUserAccounts As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biLocalGroupPolicyEditor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biRegEditor As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biSystemConfiguration As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biServices As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biAllTasks As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnXExecuteCP As DevComponents.DotNetBar.ButtonX
    Friend WithEvents stiControlPanel As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents ilCP As System.Windows.Forms.ImageList
    Friend WithEvents btnXOpenSettings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnXOpenCP As DevComponents.DotNetBar.ButtonX
    Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
    Friend WithEvents atSettingItems As DevComponents.AdvTree.AdvTree
    Friend WithEvents chName As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chURI As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents chStatus As DevComponents.AdvTree.ColumnHeader
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents sbToggle As DevComponents.DotNetBar.Controls.SymbolBox
End Class
