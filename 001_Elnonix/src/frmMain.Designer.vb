Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.tabAddType = New System.Windows.Forms.TabControl()
        Me.tpgUser = New System.Windows.Forms.TabPage()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.cbCompany = New System.Windows.Forms.ComboBox()
        Me.cbGroups = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbFind = New System.Windows.Forms.TextBox()
        Me.cmdFind = New System.Windows.Forms.Button()
        Me.lblFilterCompany = New System.Windows.Forms.Label()
        Me.lblFilterGroup = New System.Windows.Forms.Label()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.lblContactCount = New System.Windows.Forms.Label()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdExportAll = New System.Windows.Forms.Button()
        Me.fgUsers = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmCompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDrop = New System.Windows.Forms.Button()
        Me.tpgGroup = New System.Windows.Forms.TabPage()
        Me.lblGroupContactCount = New System.Windows.Forms.Label()
        Me.lblGroupCount = New System.Windows.Forms.Label()
        Me.lbGroupList = New System.Windows.Forms.ListBox()
        Me.cmdEditGroup = New System.Windows.Forms.Button()
        Me.cmdEditGName = New System.Windows.Forms.Button()
        Me.cmdExportGroup = New System.Windows.Forms.Button()
        Me.fgGroupUsers = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdAddGroup = New System.Windows.Forms.Button()
        Me.cmdDropGroup = New System.Windows.Forms.Button()
        Me.tpgCompany = New System.Windows.Forms.TabPage()
        Me.lblCompanyContactCount = New System.Windows.Forms.Label()
        Me.lblCompanyCount = New System.Windows.Forms.Label()
        Me.lbCompany = New System.Windows.Forms.ListBox()
        Me.cmdEditCompany = New System.Windows.Forms.Button()
        Me.cmdEditCName = New System.Windows.Forms.Button()
        Me.cmdExportCompany = New System.Windows.Forms.Button()
        Me.fgCompanies = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.cmdAddCompany = New System.Windows.Forms.Button()
        Me.cmdDropCompany = New System.Windows.Forms.Button()
        Me.panSend = New System.Windows.Forms.Panel()
        Me.cmdEditSel = New System.Windows.Forms.Button()
        Me.cmdSendDelete = New System.Windows.Forms.Button()
        Me.lbSend = New System.Windows.Forms.ListBox()
        Me.lblSendCount = New System.Windows.Forms.Label()
        Me.lblEditoptions = New System.Windows.Forms.Label()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdClearSend = New System.Windows.Forms.Button()
        Me.cmdAddSendCompany = New System.Windows.Forms.Button()
        Me.cmdAddSendGroup = New System.Windows.Forms.Button()
        Me.cmdAddSendContact = New System.Windows.Forms.Button()
        Me.sfdExport = New System.Windows.Forms.SaveFileDialog()
        Me.ofdImport = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabAddType.SuspendLayout()
        Me.tpgUser.SuspendLayout()
        CType(Me.fgUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cMenu.SuspendLayout()
        Me.tpgGroup.SuspendLayout()
        CType(Me.fgGroupUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpgCompany.SuspendLayout()
        CType(Me.fgCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSend.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(778, 369)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 11
        Me.cmdCancel.Text = "Exit"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(697, 369)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'tabAddType
        '
        Me.tabAddType.Controls.Add(Me.tpgUser)
        Me.tabAddType.Controls.Add(Me.tpgGroup)
        Me.tabAddType.Controls.Add(Me.tpgCompany)
        Me.tabAddType.Location = New System.Drawing.Point(9, 6)
        Me.tabAddType.Name = "tabAddType"
        Me.tabAddType.SelectedIndex = 0
        Me.tabAddType.Size = New System.Drawing.Size(853, 357)
        Me.tabAddType.TabIndex = 1
        '
        'tpgUser
        '
        Me.tpgUser.Controls.Add(Me.cmdImport)
        Me.tpgUser.Controls.Add(Me.cbCompany)
        Me.tpgUser.Controls.Add(Me.cbGroups)
        Me.tpgUser.Controls.Add(Me.Label2)
        Me.tpgUser.Controls.Add(Me.tbFind)
        Me.tpgUser.Controls.Add(Me.cmdFind)
        Me.tpgUser.Controls.Add(Me.lblFilterCompany)
        Me.tpgUser.Controls.Add(Me.lblFilterGroup)
        Me.tpgUser.Controls.Add(Me.lblFilter)
        Me.tpgUser.Controls.Add(Me.lblContactCount)
        Me.tpgUser.Controls.Add(Me.cmdEdit)
        Me.tpgUser.Controls.Add(Me.cmdExportAll)
        Me.tpgUser.Controls.Add(Me.fgUsers)
        Me.tpgUser.Controls.Add(Me.cmdAdd)
        Me.tpgUser.Controls.Add(Me.cmdDrop)
        Me.tpgUser.Location = New System.Drawing.Point(4, 22)
        Me.tpgUser.Name = "tpgUser"
        Me.tpgUser.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgUser.Size = New System.Drawing.Size(845, 331)
        Me.tpgUser.TabIndex = 0
        Me.tpgUser.Text = "Contacts"
        Me.tpgUser.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.cmdImport.Location = New System.Drawing.Point(706, 146)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(122, 23)
        Me.cmdImport.TabIndex = 39
        Me.cmdImport.Text = "Import Contacts"
        Me.ToolTip.SetToolTip(Me.cmdImport, "CSV format - Required Headers: First Name, Last Name, Email.  Optional Headers: " &
        "Company and Groups")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'cbCompany
        '
        Me.cbCompany.FormattingEnabled = True
        Me.cbCompany.Location = New System.Drawing.Point(484, 7)
        Me.cbCompany.MaxDropDownItems = 15
        Me.cbCompany.Name = "cbCompany"
        Me.cbCompany.Size = New System.Drawing.Size(179, 21)
        Me.cbCompany.Sorted = True
        Me.cbCompany.TabIndex = 3
        '
        'cbGroups
        '
        Me.cbGroups.FormattingEnabled = True
        Me.cbGroups.Location = New System.Drawing.Point(239, 7)
        Me.cbGroups.MaxDropDownItems = 15
        Me.cbGroups.Name = "cbGroups"
        Me.cbGroups.Size = New System.Drawing.Size(179, 21)
        Me.cbGroups.Sorted = True
        Me.cbGroups.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(685, 233)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Search for:"
        '
        'tbFind
        '
        Me.tbFind.Location = New System.Drawing.Point(684, 249)
        Me.tbFind.Name = "tbFind"
        Me.tbFind.Size = New System.Drawing.Size(100, 20)
        Me.tbFind.TabIndex = 7
        '
        'cmdFind
        '
        Me.cmdFind.Location = New System.Drawing.Point(790, 247)
        Me.cmdFind.Name = "cmdFind"
        Me.cmdFind.Size = New System.Drawing.Size(41, 23)
        Me.cmdFind.TabIndex = 8
        Me.cmdFind.Text = "Find"
        Me.cmdFind.UseVisualStyleBackColor = True
        '
        'lblFilterCompany
        '
        Me.lblFilterCompany.AutoSize = True
        Me.lblFilterCompany.Location = New System.Drawing.Point(424, 10)
        Me.lblFilterCompany.Name = "lblFilterCompany"
        Me.lblFilterCompany.Size = New System.Drawing.Size(54, 13)
        Me.lblFilterCompany.TabIndex = 35
        Me.lblFilterCompany.Text = "Company:"
        '
        'lblFilterGroup
        '
        Me.lblFilterGroup.AutoSize = True
        Me.lblFilterGroup.Location = New System.Drawing.Point(200, 10)
        Me.lblFilterGroup.Name = "lblFilterGroup"
        Me.lblFilterGroup.Size = New System.Drawing.Size(39, 13)
        Me.lblFilterGroup.TabIndex = 34
        Me.lblFilterGroup.Text = "Group:"
        '
        'lblFilter
        '
        Me.lblFilter.AutoSize = True
        Me.lblFilter.Location = New System.Drawing.Point(137, 10)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(46, 13)
        Me.lblFilter.TabIndex = 32
        Me.lblFilter.Text = "Filter by:"
        '
        'lblContactCount
        '
        Me.lblContactCount.AutoSize = True
        Me.lblContactCount.Location = New System.Drawing.Point(7, 26)
        Me.lblContactCount.Name = "lblContactCount"
        Me.lblContactCount.Size = New System.Drawing.Size(58, 13)
        Me.lblContactCount.TabIndex = 31
        Me.lblContactCount.Text = "0 Contacts"
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(706, 73)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(122, 23)
        Me.cmdEdit.TabIndex = 5
        Me.cmdEdit.Text = "Edit Contact"
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdExportAll
        '
        Me.cmdExportAll.Location = New System.Drawing.Point(706, 175)
        Me.cmdExportAll.Name = "cmdExportAll"
        Me.cmdExportAll.Size = New System.Drawing.Size(122, 23)
        Me.cmdExportAll.TabIndex = 9
        Me.cmdExportAll.Text = "Export Contacts"
        Me.cmdExportAll.UseVisualStyleBackColor = True
        '
        'fgUsers
        '
        Me.fgUsers.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        Me.fgUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgUsers.AutoClipboard = True
        Me.fgUsers.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.fgUsers.ColumnInfo = "10,1,0,0,0,85,Columns:0{Width:28;Visible:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.fgUsers.ContextMenuStrip = Me.cMenu
        Me.fgUsers.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.fgUsers.Location = New System.Drawing.Point(3, 45)
        Me.fgUsers.Name = "fgUsers"
        Me.fgUsers.Rows.DefaultSize = 17
        Me.fgUsers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.fgUsers.Size = New System.Drawing.Size(658, 280)
        Me.fgUsers.StyleInfo = resources.GetString("fgUsers.StyleInfo")
        Me.fgUsers.TabIndex = 10
        '
        'cMenu
        '
        Me.cMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmCompany, Me.tsmGroup})
        Me.cMenu.Name = "cMenu"
        Me.cMenu.Size = New System.Drawing.Size(170, 48)
        '
        'tsmCompany
        '
        Me.tsmCompany.Name = "tsmCompany"
        Me.tsmCompany.Size = New System.Drawing.Size(169, 22)
        Me.tsmCompany.Text = "Asssign Company"
        '
        'tsmGroup
        '
        Me.tsmGroup.Name = "tsmGroup"
        Me.tsmGroup.Size = New System.Drawing.Size(169, 22)
        Me.tsmGroup.Text = "Assign Group"
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(706, 44)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(122, 23)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "New Contact"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdDrop
        '
        Me.cmdDrop.Location = New System.Drawing.Point(706, 104)
        Me.cmdDrop.Name = "cmdDrop"
        Me.cmdDrop.Size = New System.Drawing.Size(122, 23)
        Me.cmdDrop.TabIndex = 6
        Me.cmdDrop.Text = "Remove Contact"
        Me.cmdDrop.UseVisualStyleBackColor = True
        '
        'tpgGroup
        '
        Me.tpgGroup.Controls.Add(Me.lblGroupContactCount)
        Me.tpgGroup.Controls.Add(Me.lblGroupCount)
        Me.tpgGroup.Controls.Add(Me.lbGroupList)
        Me.tpgGroup.Controls.Add(Me.cmdEditGroup)
        Me.tpgGroup.Controls.Add(Me.cmdEditGName)
        Me.tpgGroup.Controls.Add(Me.cmdExportGroup)
        Me.tpgGroup.Controls.Add(Me.fgGroupUsers)
        Me.tpgGroup.Controls.Add(Me.cmdAddGroup)
        Me.tpgGroup.Controls.Add(Me.cmdDropGroup)
        Me.tpgGroup.Location = New System.Drawing.Point(4, 22)
        Me.tpgGroup.Name = "tpgGroup"
        Me.tpgGroup.Padding = New System.Windows.Forms.Padding(3)
        Me.tpgGroup.Size = New System.Drawing.Size(845, 331)
        Me.tpgGroup.TabIndex = 1
        Me.tpgGroup.Text = "Groups"
        Me.tpgGroup.UseVisualStyleBackColor = True
        '
        'lblGroupContactCount
        '
        Me.lblGroupContactCount.AutoSize = True
        Me.lblGroupContactCount.Location = New System.Drawing.Point(192, 23)
        Me.lblGroupContactCount.Name = "lblGroupContactCount"
        Me.lblGroupContactCount.Size = New System.Drawing.Size(101, 13)
        Me.lblGroupContactCount.TabIndex = 34
        Me.lblGroupContactCount.Text = "0 Contacts in Group"
        '
        'lblGroupCount
        '
        Me.lblGroupCount.AutoSize = True
        Me.lblGroupCount.Location = New System.Drawing.Point(7, 7)
        Me.lblGroupCount.Name = "lblGroupCount"
        Me.lblGroupCount.Size = New System.Drawing.Size(50, 13)
        Me.lblGroupCount.TabIndex = 33
        Me.lblGroupCount.Text = "0 Groups"
        '
        'lbGroupList
        '
        Me.lbGroupList.FormattingEnabled = True
        Me.lbGroupList.Location = New System.Drawing.Point(10, 26)
        Me.lbGroupList.Name = "lbGroupList"
        Me.lbGroupList.Size = New System.Drawing.Size(172, 264)
        Me.lbGroupList.Sorted = True
        Me.lbGroupList.TabIndex = 11
        '
        'cmdEditGroup
        '
        Me.cmdEditGroup.Location = New System.Drawing.Point(452, 13)
        Me.cmdEditGroup.Name = "cmdEditGroup"
        Me.cmdEditGroup.Size = New System.Drawing.Size(151, 23)
        Me.cmdEditGroup.TabIndex = 15
        Me.cmdEditGroup.Text = "Edit Contacts in Group"
        Me.cmdEditGroup.UseVisualStyleBackColor = True
        '
        'cmdEditGName
        '
        Me.cmdEditGName.Location = New System.Drawing.Point(69, 299)
        Me.cmdEditGName.Name = "cmdEditGName"
        Me.cmdEditGName.Size = New System.Drawing.Size(53, 23)
        Me.cmdEditGName.TabIndex = 13
        Me.cmdEditGName.Text = "Edit"
        Me.cmdEditGName.UseVisualStyleBackColor = True
        '
        'cmdExportGroup
        '
        Me.cmdExportGroup.Location = New System.Drawing.Point(630, 13)
        Me.cmdExportGroup.Name = "cmdExportGroup"
        Me.cmdExportGroup.Size = New System.Drawing.Size(81, 23)
        Me.cmdExportGroup.TabIndex = 16
        Me.cmdExportGroup.Text = "Export"
        Me.cmdExportGroup.UseVisualStyleBackColor = True
        '
        'fgGroupUsers
        '
        Me.fgGroupUsers.AllowEditing = False
        Me.fgGroupUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgGroupUsers.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.fgGroupUsers.ColumnInfo = "10,1,0,0,0,85,Columns:0{Width:28;Visible:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.fgGroupUsers.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgGroupUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.fgGroupUsers.Location = New System.Drawing.Point(188, 42)
        Me.fgGroupUsers.Name = "fgGroupUsers"
        Me.fgGroupUsers.Rows.DefaultSize = 17
        Me.fgGroupUsers.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgGroupUsers.Size = New System.Drawing.Size(651, 248)
        Me.fgGroupUsers.StyleInfo = resources.GetString("fgGroupUsers.StyleInfo")
        Me.fgGroupUsers.TabIndex = 17
        '
        'cmdAddGroup
        '
        Me.cmdAddGroup.Location = New System.Drawing.Point(10, 299)
        Me.cmdAddGroup.Name = "cmdAddGroup"
        Me.cmdAddGroup.Size = New System.Drawing.Size(53, 23)
        Me.cmdAddGroup.TabIndex = 12
        Me.cmdAddGroup.Text = "New"
        Me.cmdAddGroup.UseVisualStyleBackColor = True
        '
        'cmdDropGroup
        '
        Me.cmdDropGroup.Location = New System.Drawing.Point(129, 299)
        Me.cmdDropGroup.Name = "cmdDropGroup"
        Me.cmdDropGroup.Size = New System.Drawing.Size(62, 23)
        Me.cmdDropGroup.TabIndex = 14
        Me.cmdDropGroup.Text = "Remove"
        Me.cmdDropGroup.UseVisualStyleBackColor = True
        '
        'tpgCompany
        '
        Me.tpgCompany.Controls.Add(Me.lblCompanyContactCount)
        Me.tpgCompany.Controls.Add(Me.lblCompanyCount)
        Me.tpgCompany.Controls.Add(Me.lbCompany)
        Me.tpgCompany.Controls.Add(Me.cmdEditCompany)
        Me.tpgCompany.Controls.Add(Me.cmdEditCName)
        Me.tpgCompany.Controls.Add(Me.cmdExportCompany)
        Me.tpgCompany.Controls.Add(Me.fgCompanies)
        Me.tpgCompany.Controls.Add(Me.cmdAddCompany)
        Me.tpgCompany.Controls.Add(Me.cmdDropCompany)
        Me.tpgCompany.Location = New System.Drawing.Point(4, 22)
        Me.tpgCompany.Name = "tpgCompany"
        Me.tpgCompany.Size = New System.Drawing.Size(845, 331)
        Me.tpgCompany.TabIndex = 2
        Me.tpgCompany.Text = "Company"
        Me.tpgCompany.UseVisualStyleBackColor = True
        '
        'lblCompanyContactCount
        '
        Me.lblCompanyContactCount.AutoSize = True
        Me.lblCompanyContactCount.Location = New System.Drawing.Point(192, 23)
        Me.lblCompanyContactCount.Name = "lblCompanyContactCount"
        Me.lblCompanyContactCount.Size = New System.Drawing.Size(116, 13)
        Me.lblCompanyContactCount.TabIndex = 43
        Me.lblCompanyContactCount.Text = "0 Contacts in Company"
        '
        'lblCompanyCount
        '
        Me.lblCompanyCount.AutoSize = True
        Me.lblCompanyCount.Location = New System.Drawing.Point(7, 7)
        Me.lblCompanyCount.Name = "lblCompanyCount"
        Me.lblCompanyCount.Size = New System.Drawing.Size(50, 13)
        Me.lblCompanyCount.TabIndex = 42
        Me.lblCompanyCount.Text = "0 Groups"
        '
        'lbCompany
        '
        Me.lbCompany.FormattingEnabled = True
        Me.lbCompany.Location = New System.Drawing.Point(10, 26)
        Me.lbCompany.Name = "lbCompany"
        Me.lbCompany.Size = New System.Drawing.Size(172, 264)
        Me.lbCompany.Sorted = True
        Me.lbCompany.TabIndex = 18
        '
        'cmdEditCompany
        '
        Me.cmdEditCompany.Location = New System.Drawing.Point(452, 13)
        Me.cmdEditCompany.Name = "cmdEditCompany"
        Me.cmdEditCompany.Size = New System.Drawing.Size(151, 23)
        Me.cmdEditCompany.TabIndex = 22
        Me.cmdEditCompany.Text = "Edit Contacts in Company"
        Me.cmdEditCompany.UseVisualStyleBackColor = True
        '
        'cmdEditCName
        '
        Me.cmdEditCName.Location = New System.Drawing.Point(69, 299)
        Me.cmdEditCName.Name = "cmdEditCName"
        Me.cmdEditCName.Size = New System.Drawing.Size(53, 23)
        Me.cmdEditCName.TabIndex = 20
        Me.cmdEditCName.Text = "Edit"
        Me.cmdEditCName.UseVisualStyleBackColor = True
        '
        'cmdExportCompany
        '
        Me.cmdExportCompany.Location = New System.Drawing.Point(630, 13)
        Me.cmdExportCompany.Name = "cmdExportCompany"
        Me.cmdExportCompany.Size = New System.Drawing.Size(81, 23)
        Me.cmdExportCompany.TabIndex = 23
        Me.cmdExportCompany.Text = "Export"
        Me.cmdExportCompany.UseVisualStyleBackColor = True
        '
        'fgCompanies
        '
        Me.fgCompanies.AllowEditing = False
        Me.fgCompanies.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgCompanies.AutoSearch = C1.Win.C1FlexGrid.AutoSearchEnum.FromCursor
        Me.fgCompanies.ColumnInfo = "10,1,0,0,0,85,Columns:0{Width:28;Visible:False;}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.fgCompanies.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.fgCompanies.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.fgCompanies.Location = New System.Drawing.Point(188, 42)
        Me.fgCompanies.Name = "fgCompanies"
        Me.fgCompanies.Rows.DefaultSize = 17
        Me.fgCompanies.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgCompanies.Size = New System.Drawing.Size(652, 248)
        Me.fgCompanies.StyleInfo = resources.GetString("fgCompanies.StyleInfo")
        Me.fgCompanies.TabIndex = 24
        '
        'cmdAddCompany
        '
        Me.cmdAddCompany.Location = New System.Drawing.Point(10, 299)
        Me.cmdAddCompany.Name = "cmdAddCompany"
        Me.cmdAddCompany.Size = New System.Drawing.Size(53, 23)
        Me.cmdAddCompany.TabIndex = 19
        Me.cmdAddCompany.Text = "New"
        Me.cmdAddCompany.UseVisualStyleBackColor = True
        '
        'cmdDropCompany
        '
        Me.cmdDropCompany.Location = New System.Drawing.Point(129, 299)
        Me.cmdDropCompany.Name = "cmdDropCompany"
        Me.cmdDropCompany.Size = New System.Drawing.Size(59, 23)
        Me.cmdDropCompany.TabIndex = 21
        Me.cmdDropCompany.Text = "Remove"
        Me.cmdDropCompany.UseVisualStyleBackColor = True
        '
        'panSend
        '
        Me.panSend.Controls.Add(Me.cmdEditSel)
        Me.panSend.Controls.Add(Me.cmdSendDelete)
        Me.panSend.Controls.Add(Me.lbSend)
        Me.panSend.Controls.Add(Me.lblSendCount)
        Me.panSend.Controls.Add(Me.lblEditoptions)
        Me.panSend.Controls.Add(Me.lblInstructions)
        Me.panSend.Controls.Add(Me.Label1)
        Me.panSend.Controls.Add(Me.cmdClearSend)
        Me.panSend.Controls.Add(Me.cmdAddSendCompany)
        Me.panSend.Controls.Add(Me.cmdAddSendGroup)
        Me.panSend.Controls.Add(Me.cmdAddSendContact)
        Me.panSend.Location = New System.Drawing.Point(12, 384)
        Me.panSend.Name = "panSend"
        Me.panSend.Size = New System.Drawing.Size(854, 357)
        Me.panSend.TabIndex = 100
        Me.panSend.Visible = False
        '
        'cmdEditSel
        '
        Me.cmdEditSel.Enabled = False
        Me.cmdEditSel.Location = New System.Drawing.Point(706, 166)
        Me.cmdEditSel.Name = "cmdEditSel"
        Me.cmdEditSel.Size = New System.Drawing.Size(86, 23)
        Me.cmdEditSel.TabIndex = 112
        Me.cmdEditSel.Text = "Edit"
        Me.cmdEditSel.UseVisualStyleBackColor = True
        '
        'cmdSendDelete
        '
        Me.cmdSendDelete.Location = New System.Drawing.Point(706, 195)
        Me.cmdSendDelete.Name = "cmdSendDelete"
        Me.cmdSendDelete.Size = New System.Drawing.Size(86, 23)
        Me.cmdSendDelete.TabIndex = 111
        Me.cmdSendDelete.Text = "Delete"
        Me.cmdSendDelete.UseVisualStyleBackColor = True
        '
        'lbSend
        '
        Me.lbSend.FormattingEnabled = True
        Me.lbSend.Location = New System.Drawing.Point(417, 26)
        Me.lbSend.Name = "lbSend"
        Me.lbSend.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbSend.Size = New System.Drawing.Size(244, 303)
        Me.lbSend.TabIndex = 110
        '
        'lblSendCount
        '
        Me.lblSendCount.AutoSize = True
        Me.lblSendCount.Location = New System.Drawing.Point(414, 6)
        Me.lblSendCount.Name = "lblSendCount"
        Me.lblSendCount.Size = New System.Drawing.Size(58, 13)
        Me.lblSendCount.TabIndex = 109
        Me.lblSendCount.Text = "0 Contacts"
        '
        'lblEditoptions
        '
        Me.lblEditoptions.Location = New System.Drawing.Point(39, 68)
        Me.lblEditoptions.Name = "lblEditoptions"
        Me.lblEditoptions.Size = New System.Drawing.Size(264, 57)
        Me.lblEditoptions.TabIndex = 108
        Me.lblEditoptions.Text = "You can make edits to contacts while in Contacts, Groups or Companies. or just ma" &
    "ke your selections and click OK"
        '
        'lblInstructions
        '
        Me.lblInstructions.Location = New System.Drawing.Point(39, 27)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(264, 38)
        Me.lblInstructions.TabIndex = 107
        Me.lblInstructions.Text = "Click one of the Add buttons to select recipients from Contacts, Groups or Compan" &
    "ies."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(361, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 102
        Me.Label1.Text = "Send to:"
        '
        'cmdClearSend
        '
        Me.cmdClearSend.Location = New System.Drawing.Point(706, 224)
        Me.cmdClearSend.Name = "cmdClearSend"
        Me.cmdClearSend.Size = New System.Drawing.Size(86, 23)
        Me.cmdClearSend.TabIndex = 105
        Me.cmdClearSend.Text = "Clear"
        Me.cmdClearSend.UseVisualStyleBackColor = True
        '
        'cmdAddSendCompany
        '
        Me.cmdAddSendCompany.Location = New System.Drawing.Point(706, 80)
        Me.cmdAddSendCompany.Name = "cmdAddSendCompany"
        Me.cmdAddSendCompany.Size = New System.Drawing.Size(86, 23)
        Me.cmdAddSendCompany.TabIndex = 104
        Me.cmdAddSendCompany.Text = "Add Company"
        Me.cmdAddSendCompany.UseVisualStyleBackColor = True
        '
        'cmdAddSendGroup
        '
        Me.cmdAddSendGroup.Location = New System.Drawing.Point(706, 51)
        Me.cmdAddSendGroup.Name = "cmdAddSendGroup"
        Me.cmdAddSendGroup.Size = New System.Drawing.Size(86, 23)
        Me.cmdAddSendGroup.TabIndex = 103
        Me.cmdAddSendGroup.Text = "Add Group"
        Me.cmdAddSendGroup.UseVisualStyleBackColor = True
        '
        'cmdAddSendContact
        '
        Me.cmdAddSendContact.Location = New System.Drawing.Point(706, 22)
        Me.cmdAddSendContact.Name = "cmdAddSendContact"
        Me.cmdAddSendContact.Size = New System.Drawing.Size(86, 23)
        Me.cmdAddSendContact.TabIndex = 102
        Me.cmdAddSendContact.Text = "Add Contact"
        Me.cmdAddSendContact.UseVisualStyleBackColor = True
        '
        'sfdExport
        '
        Me.sfdExport.DefaultExt = "csv"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(865, 399)
        Me.Controls.Add(Me.panSend)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.tabAddType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OBDELIX Address Book"
        Me.tabAddType.ResumeLayout(False)
        Me.tpgUser.ResumeLayout(False)
        Me.tpgUser.PerformLayout()
        CType(Me.fgUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cMenu.ResumeLayout(False)
        Me.tpgGroup.ResumeLayout(False)
        Me.tpgGroup.PerformLayout()
        CType(Me.fgGroupUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpgCompany.ResumeLayout(False)
        Me.tpgCompany.PerformLayout()
        CType(Me.fgCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSend.ResumeLayout(False)
        Me.panSend.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
