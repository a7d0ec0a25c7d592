Partial Class FBugView
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim CheckBoxProperties1 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim CheckBoxProperties2 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim CheckBoxProperties3 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim CheckBoxProperties4 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim CheckBoxProperties5 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim CheckBoxProperties6 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim CheckBoxProperties7 As TORTERIO.CheckBoxComboBox.CheckBoxProperties = New TORTERIO.CheckBoxComboBox.CheckBoxProperties()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FBugView))
        Me.dgvBugNet = New System.Windows.Forms.DataGridView()
        Me.colStatusImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colStatusIntern = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colId = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDueDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTypeImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colMileStone = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPriority = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPriorityImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colFullAssignedUsername = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProjectName = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.colCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFullLastUpdateUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIssueEstimation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAssignedUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colResolution = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colProjectId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIssueID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSolved = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiClosed = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiToMileStone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAssigneUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAddComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInternenStatusSetzen = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.clEstimateSum = New System.Windows.Forms.Label()
        Me.dtpBisTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpBisDate = New System.Windows.Forms.DateTimePicker()
        Me.cbFBis = New System.Windows.Forms.CheckBox()
        Me.dtpVonTime = New System.Windows.Forms.DateTimePicker()
        Me.bReloadList = New System.Windows.Forms.Button()
        Me.dtpVonDate = New System.Windows.Forms.DateTimePicker()
        Me.cbFVon = New System.Windows.Forms.CheckBox()
        Me.cmbLists = New System.Windows.Forms.ComboBox()
        Me.bSaveFilter = New System.Windows.Forms.Button()
        Me.tExcelExport = New System.Windows.Forms.Button()
        Me.bConfig = New System.Windows.Forms.Button()
        Me.cbcbPriority = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.cbcbAssigned = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.cbcbCategory = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.cbcbStatus = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.cbcbType = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.cbcbProject = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.cbcbMileStones = New TORTERIO.CheckBoxComboBox.CheckBoxComboBox()
        Me.bNewIssue = New System.Windows.Forms.Button()
        Me.bRefresh = New System.Windows.Forms.Button()
        Me.dgfbFilter = New TORTERIO.DataGridFilterBox()
        Me.cbFKategorie = New System.Windows.Forms.CheckBox()
        Me.cbFStatus = New System.Windows.Forms.CheckBox()
        Me.cbFProjekte = New System.Windows.Forms.CheckBox()
        Me.cbFPrioritaet = New System.Windows.Forms.CheckBox()
        Me.cbFTyp = New System.Windows.Forms.CheckBox()
        Me.cbFMeilenstein = New System.Windows.Forms.CheckBox()
        Me.cbFZugewiesen = New System.Windows.Forms.CheckBox()
        Me.tcProperties = New System.Windows.Forms.TabControl()
        Me.tbDescription = New System.Windows.Forms.TabPage()
        Me.wbDescription = New System.Windows.Forms.WebBrowser()
        Me.tpComments = New System.Windows.Forms.TabPage()
        Me.tsComments = New System.Windows.Forms.ToolStrip()
        Me.tsbAddCommentar = New System.Windows.Forms.ToolStripButton()
        Me.dgvComments = New System.Windows.Forms.DataGridView()
        Me.colComDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colComFullUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colComCommand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colComUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpAttachments = New System.Windows.Forms.TabPage()
        Me.dgvAttachment = New System.Windows.Forms.DataGridView()
        Me.colOpenButton = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colSave = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colAttFileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttdescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttCreator = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttFullUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttCreated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAttFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpMails = New System.Windows.Forms.TabPage()
        Me.dgvMails = New System.Windows.Forms.DataGridView()
        Me.colOpenMail = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDelete = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIssue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMailId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tColMailByte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpNotifications = New System.Windows.Forms.TabPage()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbAddNotification = New System.Windows.Forms.ToolStripButton()
        Me.tspDeleteNotification = New System.Windows.Forms.ToolStripButton()
        Me.dgvNotification = New System.Windows.Forms.DataGridView()
        Me.colNotiUser = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNotiEmail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNotiFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn28 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn29 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn30 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn31 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn33 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn34 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn35 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn36 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn2 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ilStatus = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.dgvBugNet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsList.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tcProperties.SuspendLayout()
        Me.tbDescription.SuspendLayout()
        Me.tpComments.SuspendLayout()
        Me.tsComments.SuspendLayout()
        CType(Me.dgvComments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAttachments.SuspendLayout()
        CType(Me.dgvAttachment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMails.SuspendLayout()
        CType(Me.dgvMails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpNotifications.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvBugNet
        '
        Me.dgvBugNet.AllowDrop = True
        Me.dgvBugNet.AllowUserToAddRows = False
        Me.dgvBugNet.AllowUserToDeleteRows = False
        Me.dgvBugNet.AllowUserToOrderColumns = True
        Me.dgvBugNet.AllowUserToResizeRows = False
        Me.dgvBugNet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBugNet.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dgvBugNet.BackgroundColor = System.Drawing.Color.White
        Me.dgvBugNet.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvBugNet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBugNet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStatusImage, Me.colStatusIntern, Me.colId, Me.colStatus, Me.colDueDate, Me.colTitle, Me.colCategory, Me.colType, Me.colTypeImage, Me.colMileStone, Me.colPriority, Me.colPriorityImage, Me.colFullAssignedUsername, Me.colProjectName, Me.colCreated, Me.colUpdate, Me.colFullLastUpdateUserName, Me.colIssueEstimation, Me.colLastUser, Me.colAssignedUser, Me.colResolution, Me.colProjectId, Me.colIssueID, Me.colDescription, Me.colFill})
        Me.dgvBugNet.ContextMenuStrip = Me.cmsList
        Me.dgvBugNet.Location = New System.Drawing.Point(5, 54)
        Me.dgvBugNet.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvBugNet.Name = "dgvBugNet"
        Me.dgvBugNet.ReadOnly = True
        Me.dgvBugNet.RowHeadersVisible = False
        Me.dgvBugNet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBugNet.Size = New System.Drawing.Size(1684, 487)
        Me.dgvBugNet.TabIndex = 1
        '
        'colStatusImage
        '
        Me.colStatusImage.DataPropertyName = "StatusImage"
        Me.colStatusImage.HeaderText = "Status"
        Me.colStatusImage.Name = "colStatusImage"
        Me.colStatusImage.ReadOnly = True
        Me.colStatusImage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colStatusImage.Width = 77
        '
        'colStatusIntern
        '
        Me.colStatusIntern.DataPropertyName = "StatusIntern"
        Me.colStatusIntern.HeaderText = "Status Intern"
        Me.colStatusIntern.Name = "colStatusIntern"
        Me.colStatusIntern.ReadOnly = True
        '
        'colId
        '
        Me.colId.DataPropertyName = "Id"
        Me.colId.HeaderText = "ID"
        Me.colId.Name = "colId"
        Me.colId.ReadOnly = True
        Me.colId.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colId.Width = 76
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "StatusName"
        Me.colStatus.HeaderText = "StatusName"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        Me.colStatus.Visible = False
        Me.colStatus.Width = 85
        '
        'colDueDate
        '
        Me.colDueDate.DataPropertyName = "IssueDueDate"
        Me.colDueDate.HeaderText = "Bis"
        Me.colDueDate.Name = "colDueDate"
        Me.colDueDate.ReadOnly = True
        Me.colDueDate.Width = 77
        '
        'colTitle
        '
        Me.colTitle.DataPropertyName = "IssueTitle"
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTitle.DefaultCellStyle = DataGridViewCellStyle1
        Me.colTitle.HeaderText = "Titel"
        Me.colTitle.Name = "colTitle"
        Me.colTitle.ReadOnly = True
        Me.colTitle.Width = 77
        '
        'colCategory
        '
        Me.colCategory.DataPropertyName = "CategoryName"
        Me.colCategory.HeaderText = "Kategorie"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        Me.colCategory.Width = 77
        '
        'colType
        '
        Me.colType.DataPropertyName = "IssueTypeName"
        Me.colType.HeaderText = "IssueTypeName"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Visible = False
        '
        'colTypeImage
        '
        Me.colTypeImage.DataPropertyName = "TypeImage"
        Me.colTypeImage.HeaderText = "Typ"
        Me.colTypeImage.Name = "colTypeImage"
        Me.colTypeImage.ReadOnly = True
        Me.colTypeImage.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTypeImage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colTypeImage.Width = 76
        '
        'colMileStone
        '
        Me.colMileStone.DataPropertyName = "MilestoneName"
        Me.colMileStone.HeaderText = "Meilenstein"
        Me.colMileStone.Name = "colMileStone"
        Me.colMileStone.ReadOnly = True
        Me.colMileStone.Width = 77
        '
        'colPriority
        '
        Me.colPriority.DataPropertyName = "PriorityName"
        Me.colPriority.HeaderText = "PriorityName"
        Me.colPriority.Name = "colPriority"
        Me.colPriority.ReadOnly = True
        Me.colPriority.Visible = False
        Me.colPriority.Width = 73
        '
        'colPriorityImage
        '
        Me.colPriorityImage.DataPropertyName = "PriorityImage"
        Me.colPriorityImage.HeaderText = "Priorität"
        Me.colPriorityImage.Name = "colPriorityImage"
        Me.colPriorityImage.ReadOnly = True
        Me.colPriorityImage.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPriorityImage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colPriorityImage.Width = 77
        '
        'colFullAssignedUsername
        '
        Me.colFullAssignedUsername.DataPropertyName = "FullAssignedUsername"
        Me.colFullAssignedUsername.HeaderText = "Zugewiesen"
        Me.colFullAssignedUsername.Name = "colFullAssignedUsername"
        Me.colFullAssignedUsername.ReadOnly = True
        Me.colFullAssignedUsername.Width = 76
        '
        'colProjectName
        '
        Me.colProjectName.DataPropertyName = "ProjectName"
        Me.colProjectName.HeaderText = "Projekt"
        Me.colProjectName.Name = "colProjectName"
        Me.colProjectName.ReadOnly = True
        Me.colProjectName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colProjectName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colProjectName.Width = 77
        '
        'colCreated
        '
        Me.colCreated.DataPropertyName = "DateCreated"
        Me.colCreated.HeaderText = "Erstellt"
        Me.colCreated.Name = "colCreated"
        Me.colCreated.ReadOnly = True
        Me.colCreated.Width = 77
        '
        'colUpdate
        '
        Me.colUpdate.DataPropertyName = "LastUpdate"
        Me.colUpdate.HeaderText = "Geändert"
        Me.colUpdate.Name = "colUpdate"
        Me.colUpdate.ReadOnly = True
        Me.colUpdate.Width = 77
        '
        'colFullLastUpdateUserName
        '
        Me.colFullLastUpdateUserName.DataPropertyName = "FullLastUpdateUserName"
        Me.colFullLastUpdateUserName.HeaderText = "Geändert von"
        Me.colFullLastUpdateUserName.Name = "colFullLastUpdateUserName"
        Me.colFullLastUpdateUserName.ReadOnly = True
        Me.colFullLastUpdateUserName.Width = 76
        '
        'colIssueEstimation
        '
        Me.colIssueEstimation.DataPropertyName = "IssueEstimation"
        Me.colIssueEstimation.HeaderText = "Geschätzte Dauer"
        Me.colIssueEstimation.Name = "colIssueEstimation"
        Me.colIssueEstimation.ReadOnly = True
        Me.colIssueEstimation.Width = 70
        '
        'colLastUser
        '
        Me.colLastUser.DataPropertyName = "LastUpdateUserName"
        Me.colLastUser.HeaderText = "LastUpdateUserName"
        Me.colLastUser.Name = "colLastUser"
        Me.colLastUser.ReadOnly = True
        Me.colLastUser.Visible = False
        Me.colLastUser.Width = 95
        '
        'colAssignedUser
        '
        Me.colAssignedUser.DataPropertyName = "AssignedUsername"
        Me.colAssignedUser.HeaderText = "AssignedUsername"
        Me.colAssignedUser.Name = "colAssignedUser"
        Me.colAssignedUser.ReadOnly = True
        Me.colAssignedUser.Visible = False
        '
        'colResolution
        '
        Me.colResolution.DataPropertyName = "ResolutionName"
        Me.colResolution.HeaderText = "ResolutionName"
        Me.colResolution.Name = "colResolution"
        Me.colResolution.ReadOnly = True
        Me.colResolution.Visible = False
        '
        'colProjectId
        '
        Me.colProjectId.DataPropertyName = "ProjectId"
        Me.colProjectId.HeaderText = "ProjectId"
        Me.colProjectId.Name = "colProjectId"
        Me.colProjectId.ReadOnly = True
        Me.colProjectId.Visible = False
        '
        'colIssueID
        '
        Me.colIssueID.DataPropertyName = "IssueId"
        Me.colIssueID.HeaderText = "IssueId"
        Me.colIssueID.Name = "colIssueID"
        Me.colIssueID.ReadOnly = True
        Me.colIssueID.Visible = False
        '
        'colDescription
        '
        Me.colDescription.DataPropertyName = "IssueDescription"
        Me.colDescription.HeaderText = "IssueDescription"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Visible = False
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmsList
        '
        Me.cmsList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemove, Me.tsmiStatus, Me.tsmiSolved, Me.tsmiClosed, Me.tsmiToMileStone, Me.tsmiAssigneUser, Me.tsmiAddComment, Me.tsmiInternenStatusSetzen})
        Me.cmsList.Name = "cmsList"
        Me.cmsList.Size = New System.Drawing.Size(205, 180)
        '
        'tsmiRemove
        '
        Me.tsmiRemove.Image = My.Resources.Resources.cross
        Me.tsmiRemove.Name = "tsmiRemove"
        Me.tsmiRemove.Size = New System.Drawing.Size(204, 22)
        Me.tsmiRemove.Text = "aus Liste entfernen"
        Me.tsmiRemove.Visible = False
        '
        'tsmiStatus
        '
        Me.tsmiStatus.Name = "tsmiStatus"
        Me.tsmiStatus.Size = New System.Drawing.Size(204, 22)
        Me.tsmiStatus.Text = "Status"
        '
        'tsmiSolved
        '
        Me.tsmiSolved.Image = My.Resources.Resources._04
        Me.tsmiSolved.Name = "tsmiSolved"
        Me.tsmiSolved.Size = New System.Drawing.Size(204, 22)
        Me.tsmiSolved.Text = "auf ""gelöst"" setzen"
        Me.tsmiSolved.Visible = False
        '
        'tsmiClosed
        '
        Me.tsmiClosed.Image = My.Resources.Resources._02
        Me.tsmiClosed.Name = "tsmiClosed"
        Me.tsmiClosed.Size = New System.Drawing.Size(204, 22)
        Me.tsmiClosed.Text = "auf ""geschlossen"" setzen"
        Me.tsmiClosed.Visible = False
        '
        'tsmiToMileStone
        '
        Me.tsmiToMileStone.Image = My.Resources.Resources.milestone
        Me.tsmiToMileStone.Name = "tsmiToMileStone"
        Me.tsmiToMileStone.Size = New System.Drawing.Size(204, 22)
        Me.tsmiToMileStone.Text = "Meilenstein zuweisen"
        '
        'tsmiAssigneUser
        '
        Me.tsmiAssigneUser.Image = My.Resources.Resources.user
        Me.tsmiAssigneUser.Name = "tsmiAssigneUser"
        Me.tsmiAssigneUser.Size = New System.Drawing.Size(204, 22)
        Me.tsmiAssigneUser.Text = "Benutzer zuweisen"
        '
        'tsmiAddComment
        '
        Me.tsmiAddComment.Image = My.Resources.Resources.comment_add
        Me.tsmiAddComment.Name = "tsmiAddComment"
        Me.tsmiAddComment.Size = New System.Drawing.Size(204, 22)
        Me.tsmiAddComment.Text = "Kommentar schreiben"
        '
        'tsmiInternenStatusSetzen
        '
        Me.tsmiInternenStatusSetzen.Image = My.Resources.Resources.alsavex_24
        Me.tsmiInternenStatusSetzen.Name = "tsmiInternenStatusSetzen"
        Me.tsmiInternenStatusSetzen.Size = New System.Drawing.Size(204, 22)
        Me.tsmiInternenStatusSetzen.Text = "Internen Status setzen"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.clEstimateSum)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpBisTime)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpBisDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFBis)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpVonTime)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bReloadList)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpVonDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFVon)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvBugNet)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cmbLists)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bSaveFilter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tExcelExport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bConfig)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbPriority)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbAssigned)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbCategory)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbStatus)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbProject)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbcbMileStones)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bNewIssue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.bRefresh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgfbFilter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFKategorie)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFStatus)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFProjekte)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFPrioritaet)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFTyp)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFMeilenstein)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbFZugewiesen)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel2.Controls.Add(Me.tcProperties)
        Me.SplitContainer1.Size = New System.Drawing.Size(1693, 794)
        Me.SplitContainer1.SplitterDistance = 541
        Me.SplitContainer1.TabIndex = 7
        '
        'clEstimateSum
        '
        Me.clEstimateSum.AutoSize = True
        Me.clEstimateSum.Location = New System.Drawing.Point(1335, 35)
        Me.clEstimateSum.Name = "clEstimateSum"
        Me.clEstimateSum.Size = New System.Drawing.Size(0, 13)
        Me.clEstimateSum.TabIndex = 41
        '
        'dtpBisTime
        '
        Me.dtpBisTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpBisTime.Location = New System.Drawing.Point(1223, 7)
        Me.dtpBisTime.Name = "dtpBisTime"
        Me.dtpBisTime.ShowUpDown = True
        Me.dtpBisTime.Size = New System.Drawing.Size(77, 20)
        Me.dtpBisTime.TabIndex = 40
        Me.dtpBisTime.Value = New Date(2017, 1, 1, 0, 0, 0, 0)
        '
        'dtpBisDate
        '
        Me.dtpBisDate.CustomFormat = ""
        Me.dtpBisDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBisDate.Location = New System.Drawing.Point(1120, 7)
        Me.dtpBisDate.Name = "dtpBisDate"
        Me.dtpBisDate.Size = New System.Drawing.Size(97, 20)
        Me.dtpBisDate.TabIndex = 39
        Me.dtpBisDate.Value = New Date(2017, 1, 1, 0, 0, 0, 0)
        '
        'cbFBis
        '
        Me.cbFBis.AutoSize = True
        Me.cbFBis.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFBis.Location = New System.Drawing.Point(1071, 9)
        Me.cbFBis.Name = "cbFBis"
        Me.cbFBis.Size = New System.Drawing.Size(43, 17)
        Me.cbFBis.TabIndex = 38
        Me.cbFBis.Text = "Bis:"
        Me.cbFBis.UseVisualStyleBackColor = True
        '
        'dtpVonTime
        '
        Me.dtpVonTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpVonTime.Location = New System.Drawing.Point(988, 6)
        Me.dtpVonTime.Name = "dtpVonTime"
        Me.dtpVonTime.ShowUpDown = True
        Me.dtpVonTime.Size = New System.Drawing.Size(77, 20)
        Me.dtpVonTime.TabIndex = 37
        Me.dtpVonTime.Value = New Date(2017, 1, 1, 0, 0, 0, 0)
        '
        'bReloadList
        '
        Me.bReloadList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bReloadList.Image = My.Resources.Resources.refresh
        Me.bReloadList.Location = New System.Drawing.Point(1428, 3)
        Me.bReloadList.Name = "bReloadList"
        Me.bReloadList.Size = New System.Drawing.Size(23, 23)
        Me.bReloadList.TabIndex = 36
        Me.bReloadList.UseVisualStyleBackColor = True
        Me.bReloadList.Visible = False
        '
        'dtpVonDate
        '
        Me.dtpVonDate.CustomFormat = ""
        Me.dtpVonDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVonDate.Location = New System.Drawing.Point(885, 6)
        Me.dtpVonDate.Name = "dtpVonDate"
        Me.dtpVonDate.Size = New System.Drawing.Size(97, 20)
        Me.dtpVonDate.TabIndex = 35
        Me.dtpVonDate.Value = New Date(2017, 1, 1, 0, 0, 0, 0)
        '
        'cbFVon
        '
        Me.cbFVon.AutoSize = True
        Me.cbFVon.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFVon.Location = New System.Drawing.Point(832, 9)
        Me.cbFVon.Name = "cbFVon"
        Me.cbFVon.Size = New System.Drawing.Size(48, 17)
        Me.cbFVon.TabIndex = 34
        Me.cbFVon.Text = "Von:"
        Me.cbFVon.UseVisualStyleBackColor = True
        '
        'cmbLists
        '
        Me.cmbLists.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLists.FormattingEnabled = True
        Me.cmbLists.Location = New System.Drawing.Point(1120, 31)
        Me.cmbLists.Name = "cmbLists"
        Me.cmbLists.Size = New System.Drawing.Size(180, 21)
        Me.cmbLists.TabIndex = 26
        Me.cmbLists.Visible = False
        '
        'bSaveFilter
        '
        Me.bSaveFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSaveFilter.Image = My.Resources.Resources.save
        Me.bSaveFilter.Location = New System.Drawing.Point(1457, 3)
        Me.bSaveFilter.MaximumSize = New System.Drawing.Size(23, 23)
        Me.bSaveFilter.MinimumSize = New System.Drawing.Size(23, 23)
        Me.bSaveFilter.Name = "bSaveFilter"
        Me.bSaveFilter.Size = New System.Drawing.Size(23, 23)
        Me.bSaveFilter.TabIndex = 25
        Me.bSaveFilter.UseVisualStyleBackColor = True
        Me.bSaveFilter.Visible = False
        '
        'tExcelExport
        '
        Me.tExcelExport.Image = My.Resources.Resources.Excel
        Me.tExcelExport.Location = New System.Drawing.Point(27, 28)
        Me.tExcelExport.Name = "tExcelExport"
        Me.tExcelExport.Size = New System.Drawing.Size(24, 23)
        Me.tExcelExport.TabIndex = 24
        Me.tExcelExport.UseVisualStyleBackColor = True
        '
        'bConfig
        '
        Me.bConfig.Image = My.Resources.Resources.gear
        Me.bConfig.Location = New System.Drawing.Point(3, 28)
        Me.bConfig.Name = "bConfig"
        Me.bConfig.Size = New System.Drawing.Size(24, 23)
        Me.bConfig.TabIndex = 23
        Me.bConfig.UseVisualStyleBackColor = True
        '
        'cbcbPriority
        '
        CheckBoxProperties1.AutoSize = True
        CheckBoxProperties1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbPriority.CheckBoxProperties = CheckBoxProperties1
        Me.cbcbPriority.DisplayMemberSingleItem = ""
        Me.cbcbPriority.FormattingEnabled = True
        Me.cbcbPriority.Items.AddRange(New Object() {""})
        Me.cbcbPriority.Location = New System.Drawing.Point(387, 30)
        Me.cbcbPriority.Name = "cbcbPriority"
        Me.cbcbPriority.Size = New System.Drawing.Size(180, 21)
        Me.cbcbPriority.TabIndex = 22
        '
        'cbcbAssigned
        '
        CheckBoxProperties2.AutoSize = True
        CheckBoxProperties2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbAssigned.CheckBoxProperties = CheckBoxProperties2
        Me.cbcbAssigned.DisplayMemberSingleItem = ""
        Me.cbcbAssigned.FormattingEnabled = True
        Me.cbcbAssigned.Items.AddRange(New Object() {""})
        Me.cbcbAssigned.Location = New System.Drawing.Point(646, 31)
        Me.cbcbAssigned.Name = "cbcbAssigned"
        Me.cbcbAssigned.Size = New System.Drawing.Size(180, 21)
        Me.cbcbAssigned.TabIndex = 20
        '
        'cbcbCategory
        '
        CheckBoxProperties3.AutoSize = True
        CheckBoxProperties3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbCategory.CheckBoxProperties = CheckBoxProperties3
        Me.cbcbCategory.DisplayMemberSingleItem = ""
        Me.cbcbCategory.FormattingEnabled = True
        Me.cbcbCategory.Items.AddRange(New Object() {""})
        Me.cbcbCategory.Location = New System.Drawing.Point(131, 28)
        Me.cbcbCategory.Name = "cbcbCategory"
        Me.cbcbCategory.Size = New System.Drawing.Size(180, 21)
        Me.cbcbCategory.TabIndex = 18
        '
        'cbcbStatus
        '
        CheckBoxProperties4.AutoSize = True
        CheckBoxProperties4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbStatus.CheckBoxProperties = CheckBoxProperties4
        Me.cbcbStatus.DisplayMemberSingleItem = ""
        Me.cbcbStatus.FormattingEnabled = True
        Me.cbcbStatus.Items.AddRange(New Object() {""})
        Me.cbcbStatus.Location = New System.Drawing.Point(131, 4)
        Me.cbcbStatus.Name = "cbcbStatus"
        Me.cbcbStatus.Size = New System.Drawing.Size(180, 21)
        Me.cbcbStatus.TabIndex = 16
        '
        'cbcbType
        '
        CheckBoxProperties5.AutoSize = True
        CheckBoxProperties5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbType.CheckBoxProperties = CheckBoxProperties5
        Me.cbcbType.DisplayMemberSingleItem = ""
        Me.cbcbType.FormattingEnabled = True
        Me.cbcbType.Location = New System.Drawing.Point(885, 31)
        Me.cbcbType.Name = "cbcbType"
        Me.cbcbType.Size = New System.Drawing.Size(180, 21)
        Me.cbcbType.TabIndex = 14
        '
        'cbcbProject
        '
        CheckBoxProperties6.AutoSize = True
        CheckBoxProperties6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbProject.CheckBoxProperties = CheckBoxProperties6
        Me.cbcbProject.DisplayMemberSingleItem = ""
        Me.cbcbProject.FormattingEnabled = True
        Me.cbcbProject.Items.AddRange(New Object() {""})
        Me.cbcbProject.Location = New System.Drawing.Point(387, 6)
        Me.cbcbProject.Name = "cbcbProject"
        Me.cbcbProject.Size = New System.Drawing.Size(180, 21)
        Me.cbcbProject.TabIndex = 13
        '
        'cbcbMileStones
        '
        CheckBoxProperties7.AutoSize = True
        CheckBoxProperties7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbcbMileStones.CheckBoxProperties = CheckBoxProperties7
        Me.cbcbMileStones.DisplayMemberSingleItem = ""
        Me.cbcbMileStones.FormattingEnabled = True
        Me.cbcbMileStones.Location = New System.Drawing.Point(646, 5)
        Me.cbcbMileStones.Name = "cbcbMileStones"
        Me.cbcbMileStones.Size = New System.Drawing.Size(180, 21)
        Me.cbcbMileStones.TabIndex = 12
        '
        'bNewIssue
        '
        Me.bNewIssue.Image = My.Resources.Resources.plus
        Me.bNewIssue.Location = New System.Drawing.Point(27, 5)
        Me.bNewIssue.MaximumSize = New System.Drawing.Size(23, 23)
        Me.bNewIssue.MinimumSize = New System.Drawing.Size(23, 23)
        Me.bNewIssue.Name = "bNewIssue"
        Me.bNewIssue.Size = New System.Drawing.Size(23, 23)
        Me.bNewIssue.TabIndex = 11
        Me.bNewIssue.UseVisualStyleBackColor = True
        '
        'bRefresh
        '
        Me.bRefresh.Image = My.Resources.Resources.refresh
        Me.bRefresh.Location = New System.Drawing.Point(3, 5)
        Me.bRefresh.MaximumSize = New System.Drawing.Size(23, 23)
        Me.bRefresh.MinimumSize = New System.Drawing.Size(23, 23)
        Me.bRefresh.Name = "bRefresh"
        Me.bRefresh.Size = New System.Drawing.Size(23, 23)
        Me.bRefresh.TabIndex = 7
        Me.bRefresh.UseVisualStyleBackColor = True
        '
        'dgfbFilter
        '
        Me.dgfbFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgfbFilter.Datagrid = Me.dgvBugNet
        Me.dgfbFilter.ExcludeColumns = New String(-1) {}
        Me.dgfbFilter.FilterDelay = 500
        Me.dgfbFilter.FilterLabel = Nothing
        Me.dgfbFilter.FilterPrefix = Nothing
        Me.dgfbFilter.FilterPrefixOr = False
        Me.dgfbFilter.Location = New System.Drawing.Point(1486, 3)
        Me.dgfbFilter.ManualFilter = Nothing
        Me.dgfbFilter.ManualFilterOr = False
        Me.dgfbFilter.MinimumSize = New System.Drawing.Size(0, 22)
        Me.dgfbFilter.Name = "dgfbFilter"
        Me.dgfbFilter.SetFiltertext = "Suchtext hier eingeben..."
        Me.dgfbFilter.Size = New System.Drawing.Size(200, 22)
        Me.dgfbFilter.TabIndex = 2
        '
        'cbFKategorie
        '
        Me.cbFKategorie.AutoSize = True
        Me.cbFKategorie.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFKategorie.Checked = True
        Me.cbFKategorie.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFKategorie.Location = New System.Drawing.Point(51, 30)
        Me.cbFKategorie.Name = "cbFKategorie"
        Me.cbFKategorie.Size = New System.Drawing.Size(74, 17)
        Me.cbFKategorie.TabIndex = 33
        Me.cbFKategorie.Text = "Kategorie:"
        Me.cbFKategorie.ThreeState = True
        Me.cbFKategorie.UseVisualStyleBackColor = True
        '
        'cbFStatus
        '
        Me.cbFStatus.AutoSize = True
        Me.cbFStatus.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFStatus.Checked = True
        Me.cbFStatus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFStatus.Location = New System.Drawing.Point(66, 6)
        Me.cbFStatus.Name = "cbFStatus"
        Me.cbFStatus.Size = New System.Drawing.Size(59, 17)
        Me.cbFStatus.TabIndex = 27
        Me.cbFStatus.Text = "Status:"
        Me.cbFStatus.ThreeState = True
        Me.cbFStatus.UseVisualStyleBackColor = True
        '
        'cbFProjekte
        '
        Me.cbFProjekte.AutoSize = True
        Me.cbFProjekte.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFProjekte.Checked = True
        Me.cbFProjekte.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFProjekte.Location = New System.Drawing.Point(313, 8)
        Me.cbFProjekte.Name = "cbFProjekte"
        Me.cbFProjekte.Size = New System.Drawing.Size(68, 17)
        Me.cbFProjekte.TabIndex = 32
        Me.cbFProjekte.Text = "Projekte:"
        Me.cbFProjekte.ThreeState = True
        Me.cbFProjekte.UseVisualStyleBackColor = True
        '
        'cbFPrioritaet
        '
        Me.cbFPrioritaet.AutoSize = True
        Me.cbFPrioritaet.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFPrioritaet.Checked = True
        Me.cbFPrioritaet.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFPrioritaet.Location = New System.Drawing.Point(317, 30)
        Me.cbFPrioritaet.Name = "cbFPrioritaet"
        Me.cbFPrioritaet.Size = New System.Drawing.Size(64, 17)
        Me.cbFPrioritaet.TabIndex = 31
        Me.cbFPrioritaet.Text = "Priorität:"
        Me.cbFPrioritaet.ThreeState = True
        Me.cbFPrioritaet.UseVisualStyleBackColor = True
        '
        'cbFTyp
        '
        Me.cbFTyp.AutoSize = True
        Me.cbFTyp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFTyp.Checked = True
        Me.cbFTyp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFTyp.Location = New System.Drawing.Point(832, 33)
        Me.cbFTyp.Name = "cbFTyp"
        Me.cbFTyp.Size = New System.Drawing.Size(47, 17)
        Me.cbFTyp.TabIndex = 28
        Me.cbFTyp.Text = "Typ:"
        Me.cbFTyp.ThreeState = True
        Me.cbFTyp.UseVisualStyleBackColor = True
        '
        'cbFMeilenstein
        '
        Me.cbFMeilenstein.AutoSize = True
        Me.cbFMeilenstein.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFMeilenstein.Checked = True
        Me.cbFMeilenstein.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFMeilenstein.Location = New System.Drawing.Point(569, 9)
        Me.cbFMeilenstein.Name = "cbFMeilenstein"
        Me.cbFMeilenstein.Size = New System.Drawing.Size(71, 17)
        Me.cbFMeilenstein.TabIndex = 30
        Me.cbFMeilenstein.Text = "Meilenst.:"
        Me.cbFMeilenstein.ThreeState = True
        Me.cbFMeilenstein.UseVisualStyleBackColor = True
        '
        'cbFZugewiesen
        '
        Me.cbFZugewiesen.AutoSize = True
        Me.cbFZugewiesen.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbFZugewiesen.Checked = True
        Me.cbFZugewiesen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFZugewiesen.Location = New System.Drawing.Point(573, 32)
        Me.cbFZugewiesen.Name = "cbFZugewiesen"
        Me.cbFZugewiesen.Size = New System.Drawing.Size(67, 17)
        Me.cbFZugewiesen.TabIndex = 29
        Me.cbFZugewiesen.Text = "Zugewi.:"
        Me.cbFZugewiesen.ThreeState = True
        Me.cbFZugewiesen.UseVisualStyleBackColor = True
        '
        'tcProperties
        '
        Me.tcProperties.Controls.Add(Me.tbDescription)
        Me.tcProperties.Controls.Add(Me.tpComments)
        Me.tcProperties.Controls.Add(Me.tpAttachments)
        Me.tcProperties.Controls.Add(Me.tpMails)
        Me.tcProperties.Controls.Add(Me.tpNotifications)
        Me.tcProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcProperties.Location = New System.Drawing.Point(0, 0)
        Me.tcProperties.Name = "tcProperties"
        Me.tcProperties.SelectedIndex = 0
        Me.tcProperties.Size = New System.Drawing.Size(1693, 249)
        Me.tcProperties.TabIndex = 0
        '
        'tbDescription
        '
        Me.tbDescription.Controls.Add(Me.wbDescription)
        Me.tbDescription.Location = New System.Drawing.Point(4, 22)
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Padding = New System.Windows.Forms.Padding(3)
        Me.tbDescription.Size = New System.Drawing.Size(1685, 223)
        Me.tbDescription.TabIndex = 9
        Me.tbDescription.Text = "Beschreibung"
        Me.tbDescription.UseVisualStyleBackColor = True
        '
        'wbDescription
        '
        Me.wbDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbDescription.Location = New System.Drawing.Point(3, 3)
        Me.wbDescription.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbDescription.Name = "wbDescription"
        Me.wbDescription.Size = New System.Drawing.Size(1679, 217)
        Me.wbDescription.TabIndex = 0
        '
        'tpComments
        '
        Me.tpComments.Controls.Add(Me.tsComments)
        Me.tpComments.Controls.Add(Me.dgvComments)
        Me.tpComments.Location = New System.Drawing.Point(4, 22)
        Me.tpComments.Name = "tpComments"
        Me.tpComments.Padding = New System.Windows.Forms.Padding(3)
        Me.tpComments.Size = New System.Drawing.Size(1705, 223)
        Me.tpComments.TabIndex = 0
        Me.tpComments.Text = "Kommentare"
        Me.tpComments.UseVisualStyleBackColor = True
        '
        'tsComments
        '
        Me.tsComments.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsComments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddCommentar})
        Me.tsComments.Location = New System.Drawing.Point(3, 3)
        Me.tsComments.Name = "tsComments"
        Me.tsComments.Size = New System.Drawing.Size(1699, 25)
        Me.tsComments.TabIndex = 1
        Me.tsComments.Text = "ToolStrip1"
        '
        'tsbAddCommentar
        '
        Me.tsbAddCommentar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddCommentar.Image = My.Resources.Resources.comment_add
        Me.tsbAddCommentar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddCommentar.Name = "tsbAddCommentar"
        Me.tsbAddCommentar.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddCommentar.Text = "Kommentar hinzufügen"
        '
        'dgvComments
        '
        Me.dgvComments.AllowUserToAddRows = False
        Me.dgvComments.AllowUserToDeleteRows = False
        Me.dgvComments.AllowUserToResizeRows = False
        Me.dgvComments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvComments.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dgvComments.BackgroundColor = System.Drawing.Color.White
        Me.dgvComments.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvComments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colComDate, Me.colComFullUserName, Me.colComCommand, Me.colComUser})
        Me.dgvComments.Location = New System.Drawing.Point(3, 31)
        Me.dgvComments.Name = "dgvComments"
        Me.dgvComments.ReadOnly = True
        Me.dgvComments.RowHeadersVisible = False
        Me.dgvComments.Size = New System.Drawing.Size(1344, 189)
        Me.dgvComments.TabIndex = 0
        '
        'colComDate
        '
        Me.colComDate.DataPropertyName = "DateCreated"
        Me.colComDate.HeaderText = "Datum"
        Me.colComDate.Name = "colComDate"
        Me.colComDate.ReadOnly = True
        '
        'colComFullUserName
        '
        Me.colComFullUserName.DataPropertyName = "FullUserName"
        Me.colComFullUserName.HeaderText = "Benutzer"
        Me.colComFullUserName.Name = "colComFullUserName"
        Me.colComFullUserName.ReadOnly = True
        Me.colComFullUserName.Width = 150
        '
        'colComCommand
        '
        Me.colComCommand.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colComCommand.DataPropertyName = "Comment"
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colComCommand.DefaultCellStyle = DataGridViewCellStyle2
        Me.colComCommand.HeaderText = "Kommentar"
        Me.colComCommand.Name = "colComCommand"
        Me.colComCommand.ReadOnly = True
        '
        'colComUser
        '
        Me.colComUser.DataPropertyName = "UserName"
        Me.colComUser.HeaderText = "Benutzer"
        Me.colComUser.Name = "colComUser"
        Me.colComUser.ReadOnly = True
        Me.colComUser.Visible = False
        '
        'tpAttachments
        '
        Me.tpAttachments.Controls.Add(Me.dgvAttachment)
        Me.tpAttachments.Location = New System.Drawing.Point(4, 22)
        Me.tpAttachments.Name = "tpAttachments"
        Me.tpAttachments.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAttachments.Size = New System.Drawing.Size(1705, 223)
        Me.tpAttachments.TabIndex = 1
        Me.tpAttachments.Text = "Anhänge"
        Me.tpAttachments.UseVisualStyleBackColor = True
        '
        'dgvAttachment
        '
        Me.dgvAttachment.AllowUserToAddRows = False
        Me.dgvAttachment.AllowUserToDeleteRows = False
        Me.dgvAttachment.AllowUserToResizeRows = False
        Me.dgvAttachment.BackgroundColor = System.Drawing.Color.White
        Me.dgvAttachment.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvAttachment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAttachment.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOpenButton, Me.colSave, Me.colAttFileName, Me.colAttSize, Me.colAttdescription, Me.colAttCreator, Me.colAttFullUserName, Me.colAttCreated, Me.colAttId, Me.colAttFill})
        Me.dgvAttachment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAttachment.Location = New System.Drawing.Point(3, 3)
        Me.dgvAttachment.Name = "dgvAttachment"
        Me.dgvAttachment.ReadOnly = True
        Me.dgvAttachment.RowHeadersVisible = False
        Me.dgvAttachment.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAttachment.Size = New System.Drawing.Size(1699, 217)
        Me.dgvAttachment.TabIndex = 1
        '
        'colOpenButton
        '
        Me.colOpenButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.colOpenButton.HeaderText = "Öffnen"
        Me.colOpenButton.Name = "colOpenButton"
        Me.colOpenButton.ReadOnly = True
        Me.colOpenButton.Text = "Öffnen"
        Me.colOpenButton.ToolTipText = "Öffnen"
        Me.colOpenButton.UseColumnTextForButtonValue = True
        Me.colOpenButton.Width = 60
        '
        'colSave
        '
        Me.colSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.colSave.HeaderText = "Speichern"
        Me.colSave.Name = "colSave"
        Me.colSave.ReadOnly = True
        Me.colSave.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSave.Text = "Speichern"
        Me.colSave.ToolTipText = "Speichern"
        Me.colSave.UseColumnTextForButtonValue = True
        Me.colSave.Width = 65
        '
        'colAttFileName
        '
        Me.colAttFileName.DataPropertyName = "FileName"
        Me.colAttFileName.HeaderText = "Datei"
        Me.colAttFileName.Name = "colAttFileName"
        Me.colAttFileName.ReadOnly = True
        Me.colAttFileName.Width = 200
        '
        'colAttSize
        '
        Me.colAttSize.DataPropertyName = "FileSize"
        Me.colAttSize.HeaderText = "Größe"
        Me.colAttSize.Name = "colAttSize"
        Me.colAttSize.ReadOnly = True
        '
        'colAttdescription
        '
        Me.colAttdescription.DataPropertyName = "Description"
        Me.colAttdescription.HeaderText = "Beschreibung"
        Me.colAttdescription.Name = "colAttdescription"
        Me.colAttdescription.ReadOnly = True
        Me.colAttdescription.Width = 200
        '
        'colAttCreator
        '
        Me.colAttCreator.DataPropertyName = "UserName"
        Me.colAttCreator.HeaderText = "Erstellter"
        Me.colAttCreator.Name = "colAttCreator"
        Me.colAttCreator.ReadOnly = True
        Me.colAttCreator.Visible = False
        '
        'colAttFullUserName
        '
        Me.colAttFullUserName.DataPropertyName = "FullUserName"
        Me.colAttFullUserName.HeaderText = "Ersteller"
        Me.colAttFullUserName.Name = "colAttFullUserName"
        Me.colAttFullUserName.ReadOnly = True
        Me.colAttFullUserName.Width = 150
        '
        'colAttCreated
        '
        Me.colAttCreated.DataPropertyName = "DateCreated"
        Me.colAttCreated.HeaderText = "Erstellt"
        Me.colAttCreated.Name = "colAttCreated"
        Me.colAttCreated.ReadOnly = True
        '
        'colAttId
        '
        Me.colAttId.DataPropertyName = "IssueAttachmentId"
        Me.colAttId.HeaderText = ""
        Me.colAttId.Name = "colAttId"
        Me.colAttId.ReadOnly = True
        Me.colAttId.Visible = False
        '
        'colAttFill
        '
        Me.colAttFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAttFill.HeaderText = ""
        Me.colAttFill.Name = "colAttFill"
        Me.colAttFill.ReadOnly = True
        '
        'tpMails
        '
        Me.tpMails.Controls.Add(Me.dgvMails)
        Me.tpMails.Location = New System.Drawing.Point(4, 22)
        Me.tpMails.Name = "tpMails"
        Me.tpMails.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMails.Size = New System.Drawing.Size(1705, 223)
        Me.tpMails.TabIndex = 10
        Me.tpMails.Text = "Mails"
        Me.tpMails.UseVisualStyleBackColor = True
        '
        'dgvMails
        '
        Me.dgvMails.AllowDrop = True
        Me.dgvMails.AllowUserToAddRows = False
        Me.dgvMails.AllowUserToDeleteRows = False
        Me.dgvMails.BackgroundColor = System.Drawing.Color.White
        Me.dgvMails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOpenMail, Me.colDelete, Me.colDate, Me.colUserName, Me.colIssue, Me.colMail, Me.colMailId, Me.tColMailByte})
        Me.dgvMails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMails.Location = New System.Drawing.Point(3, 3)
        Me.dgvMails.Name = "dgvMails"
        Me.dgvMails.ReadOnly = True
        Me.dgvMails.RowHeadersVisible = False
        Me.dgvMails.Size = New System.Drawing.Size(1699, 217)
        Me.dgvMails.TabIndex = 0
        '
        'colOpenMail
        '
        Me.colOpenMail.HeaderText = ""
        Me.colOpenMail.Image = My.Resources.Resources.mail
        Me.colOpenMail.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.colOpenMail.MinimumWidth = 20
        Me.colOpenMail.Name = "colOpenMail"
        Me.colOpenMail.ReadOnly = True
        Me.colOpenMail.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOpenMail.ToolTipText = "Öffnen"
        Me.colOpenMail.Width = 20
        '
        'colDelete
        '
        Me.colDelete.HeaderText = ""
        Me.colDelete.Image = My.Resources.Resources.deletemail
        Me.colDelete.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.colDelete.MinimumWidth = 20
        Me.colDelete.Name = "colDelete"
        Me.colDelete.ReadOnly = True
        Me.colDelete.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDelete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDelete.ToolTipText = "Löschen"
        Me.colDelete.Width = 20
        '
        'colDate
        '
        Me.colDate.DataPropertyName = "Created"
        Me.colDate.HeaderText = "Datum"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 70
        '
        'colUserName
        '
        Me.colUserName.DataPropertyName = "FullUsername"
        Me.colUserName.HeaderText = "Benutzer"
        Me.colUserName.Name = "colUserName"
        Me.colUserName.ReadOnly = True
        Me.colUserName.Width = 170
        '
        'colIssue
        '
        Me.colIssue.DataPropertyName = "IssuId"
        Me.colIssue.HeaderText = "Bug"
        Me.colIssue.Name = "colIssue"
        Me.colIssue.ReadOnly = True
        Me.colIssue.Visible = False
        Me.colIssue.Width = 70
        '
        'colMail
        '
        Me.colMail.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colMail.DataPropertyName = "MailHeader"
        Me.colMail.HeaderText = "Mail"
        Me.colMail.Name = "colMail"
        Me.colMail.ReadOnly = True
        '
        'colMailId
        '
        Me.colMailId.DataPropertyName = "Id"
        Me.colMailId.HeaderText = ""
        Me.colMailId.Name = "colMailId"
        Me.colMailId.ReadOnly = True
        Me.colMailId.Visible = False
        '
        'tColMailByte
        '
        Me.tColMailByte.DataPropertyName = "Mail"
        Me.tColMailByte.HeaderText = ""
        Me.tColMailByte.Name = "tColMailByte"
        Me.tColMailByte.ReadOnly = True
        Me.tColMailByte.Visible = False
        '
        'tpNotifications
        '
        Me.tpNotifications.Controls.Add(Me.ToolStrip1)
        Me.tpNotifications.Controls.Add(Me.dgvNotification)
        Me.tpNotifications.Location = New System.Drawing.Point(4, 22)
        Me.tpNotifications.Name = "tpNotifications"
        Me.tpNotifications.Size = New System.Drawing.Size(1705, 223)
        Me.tpNotifications.TabIndex = 11
        Me.tpNotifications.Text = "Benachrichtigungen"
        Me.tpNotifications.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAddNotification, Me.tspDeleteNotification})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1705, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbAddNotification
        '
        Me.tsbAddNotification.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddNotification.Image = My.Resources.Resources.add
        Me.tsbAddNotification.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddNotification.Name = "tsbAddNotification"
        Me.tsbAddNotification.Size = New System.Drawing.Size(23, 22)
        Me.tsbAddNotification.Text = "Benachrichtigung hinzufügen"
        '
        'tspDeleteNotification
        '
        Me.tspDeleteNotification.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tspDeleteNotification.Image = My.Resources.Resources.deletemail
        Me.tspDeleteNotification.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDeleteNotification.Name = "tspDeleteNotification"
        Me.tspDeleteNotification.Size = New System.Drawing.Size(23, 22)
        Me.tspDeleteNotification.Text = "Benachrichtigung löschen"
        '
        'dgvNotification
        '
        Me.dgvNotification.AllowUserToAddRows = False
        Me.dgvNotification.AllowUserToDeleteRows = False
        Me.dgvNotification.AllowUserToResizeRows = False
        Me.dgvNotification.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvNotification.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.dgvNotification.BackgroundColor = System.Drawing.Color.White
        Me.dgvNotification.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNotification.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNotification.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNotiUser, Me.colNotiEmail, Me.colNotiFill})
        Me.dgvNotification.Location = New System.Drawing.Point(3, 31)
        Me.dgvNotification.Name = "dgvNotification"
        Me.dgvNotification.ReadOnly = True
        Me.dgvNotification.RowHeadersVisible = False
        Me.dgvNotification.Size = New System.Drawing.Size(1497, 189)
        Me.dgvNotification.TabIndex = 1
        '
        'colNotiUser
        '
        Me.colNotiUser.DataPropertyName = "NotificationDisplayName"
        Me.colNotiUser.HeaderText = "Benutzer"
        Me.colNotiUser.Name = "colNotiUser"
        Me.colNotiUser.ReadOnly = True
        '
        'colNotiEmail
        '
        Me.colNotiEmail.DataPropertyName = "NotificationEmail"
        Me.colNotiEmail.HeaderText = "Email"
        Me.colNotiEmail.Name = "colNotiEmail"
        Me.colNotiEmail.ReadOnly = True
        Me.colNotiEmail.Width = 300
        '
        'colNotiFill
        '
        Me.colNotiFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNotiFill.HeaderText = ""
        Me.colNotiFill.Name = "colNotiFill"
        Me.colNotiFill.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "StatusName"
        Me.DataGridViewTextBoxColumn1.HeaderText = ""
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        Me.DataGridViewTextBoxColumn1.Width = 85
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "IssueDueDate"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Bis"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 77
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "IssueTitle"
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn3.HeaderText = "Titel"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 77
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "CategoryName"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Kategorie"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 77
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "IssueTypeName"
        Me.DataGridViewTextBoxColumn5.HeaderText = ""
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Visible = False
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "MilestoneName"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Meilenstein"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 77
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "PriorityName"
        Me.DataGridViewTextBoxColumn7.HeaderText = ""
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 73
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "FullAssignedUsername"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Zugewiesen"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Width = 76
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "DateCreated"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Erstellt"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.Width = 77
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "LastUpdate"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Geändert"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Width = 77
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "FullLastUpdateUserName"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Geändert von"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Width = 76
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "LastUpdateUserName"
        Me.DataGridViewTextBoxColumn12.HeaderText = ""
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn12.Width = 95
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "AssignedUsername"
        Me.DataGridViewTextBoxColumn13.HeaderText = ""
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Visible = False
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "ResolutionName"
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Visible = False
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "ProjectId"
        Me.DataGridViewTextBoxColumn15.HeaderText = ""
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Visible = False
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "IssueId"
        Me.DataGridViewTextBoxColumn16.HeaderText = ""
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Visible = False
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "IssueDescription"
        Me.DataGridViewTextBoxColumn17.HeaderText = ""
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.Visible = False
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn18.HeaderText = ""
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "DateCreated"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Datum"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "FullUserName"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Benutzer"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.Width = 150
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "Comment"
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn21.HeaderText = "Kommentar"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "UserName"
        Me.DataGridViewTextBoxColumn22.HeaderText = "Benutzer"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.Visible = False
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "FileName"
        Me.DataGridViewTextBoxColumn23.HeaderText = "Datei"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.Width = 200
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.DataPropertyName = "FileSize"
        Me.DataGridViewTextBoxColumn24.HeaderText = "Größe"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.DataPropertyName = "Description"
        Me.DataGridViewTextBoxColumn25.HeaderText = "Beschreibung"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.Width = 200
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.DataPropertyName = "UserName"
        Me.DataGridViewTextBoxColumn26.HeaderText = "Erstellter"
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.Visible = False
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.DataPropertyName = "FullUserName"
        Me.DataGridViewTextBoxColumn27.HeaderText = "Ersteller"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.Width = 150
        '
        'DataGridViewTextBoxColumn28
        '
        Me.DataGridViewTextBoxColumn28.DataPropertyName = "DateCreated"
        Me.DataGridViewTextBoxColumn28.HeaderText = "Erstellt"
        Me.DataGridViewTextBoxColumn28.Name = "DataGridViewTextBoxColumn28"
        '
        'DataGridViewTextBoxColumn29
        '
        Me.DataGridViewTextBoxColumn29.DataPropertyName = "IssueAttachmentId"
        Me.DataGridViewTextBoxColumn29.HeaderText = ""
        Me.DataGridViewTextBoxColumn29.Name = "DataGridViewTextBoxColumn29"
        Me.DataGridViewTextBoxColumn29.Visible = False
        '
        'DataGridViewTextBoxColumn30
        '
        Me.DataGridViewTextBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn30.HeaderText = ""
        Me.DataGridViewTextBoxColumn30.Name = "DataGridViewTextBoxColumn30"
        '
        'DataGridViewTextBoxColumn31
        '
        Me.DataGridViewTextBoxColumn31.DataPropertyName = "Created"
        Me.DataGridViewTextBoxColumn31.HeaderText = "Datum"
        Me.DataGridViewTextBoxColumn31.Name = "DataGridViewTextBoxColumn31"
        Me.DataGridViewTextBoxColumn31.Width = 70
        '
        'DataGridViewTextBoxColumn32
        '
        Me.DataGridViewTextBoxColumn32.DataPropertyName = "UserName"
        Me.DataGridViewTextBoxColumn32.HeaderText = "Benutzer"
        Me.DataGridViewTextBoxColumn32.Name = "DataGridViewTextBoxColumn32"
        '
        'DataGridViewTextBoxColumn33
        '
        Me.DataGridViewTextBoxColumn33.DataPropertyName = "IssuId"
        Me.DataGridViewTextBoxColumn33.HeaderText = "Bug"
        Me.DataGridViewTextBoxColumn33.Name = "DataGridViewTextBoxColumn33"
        Me.DataGridViewTextBoxColumn33.Width = 70
        '
        'DataGridViewTextBoxColumn34
        '
        Me.DataGridViewTextBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn34.DataPropertyName = "MailHeader"
        Me.DataGridViewTextBoxColumn34.HeaderText = "Mail"
        Me.DataGridViewTextBoxColumn34.Name = "DataGridViewTextBoxColumn34"
        '
        'DataGridViewTextBoxColumn35
        '
        Me.DataGridViewTextBoxColumn35.DataPropertyName = "Id"
        Me.DataGridViewTextBoxColumn35.HeaderText = ""
        Me.DataGridViewTextBoxColumn35.Name = "DataGridViewTextBoxColumn35"
        Me.DataGridViewTextBoxColumn35.Visible = False
        '
        'DataGridViewTextBoxColumn36
        '
        Me.DataGridViewTextBoxColumn36.DataPropertyName = "Mail"
        Me.DataGridViewTextBoxColumn36.HeaderText = ""
        Me.DataGridViewTextBoxColumn36.Name = "DataGridViewTextBoxColumn36"
        Me.DataGridViewTextBoxColumn36.Visible = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.mail
        Me.DataGridViewImageColumn1.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.DataGridViewImageColumn1.MinimumWidth = 20
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn1.ToolTipText = "Öffnen"
        Me.DataGridViewImageColumn1.Width = 20
        '
        'DataGridViewImageColumn2
        '
        Me.DataGridViewImageColumn2.HeaderText = ""
        Me.DataGridViewImageColumn2.Image = My.Resources.Resources.deletemail
        Me.DataGridViewImageColumn2.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.DataGridViewImageColumn2.MinimumWidth = 20
        Me.DataGridViewImageColumn2.Name = "DataGridViewImageColumn2"
        Me.DataGridViewImageColumn2.ReadOnly = True
        Me.DataGridViewImageColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewImageColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewImageColumn2.ToolTipText = "Löschen"
        Me.DataGridViewImageColumn2.Width = 20
        '
        'ilStatus
        '
        Me.ilStatus.ImageStream = CType(resources.GetObject("ilStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilStatus.TransparentColor = System.Drawing.Color.Transparent
        Me.ilStatus.Images.SetKeyName(0, "01.png")
        Me.ilStatus.Images.SetKeyName(1, "02.png")
        Me.ilStatus.Images.SetKeyName(2, "03.png")
        Me.ilStatus.Images.SetKeyName(3, "04.png")
        Me.ilStatus.Images.SetKeyName(4, "05.png")
        Me.ilStatus.Images.SetKeyName(5, "06.png")
        Me.ilStatus.Images.SetKeyName(6, "07.png")
        Me.ilStatus.Images.SetKeyName(7, "08.png")
        Me.ilStatus.Images.SetKeyName(8, "09.png")
        Me.ilStatus.Images.SetKeyName(9, "10.png")
        '
        'FBugView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1693, 794)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "FBugView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Alle Einträge"
        CType(Me.dgvBugNet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsList.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.tcProperties.ResumeLayout(False)
        Me.tbDescription.ResumeLayout(False)
        Me.tpComments.ResumeLayout(False)
        Me.tpComments.PerformLayout()
        Me.tsComments.ResumeLayout(False)
        Me.tsComments.PerformLayout()
        CType(Me.dgvComments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAttachments.ResumeLayout(False)
        CType(Me.dgvAttachment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMails.ResumeLayout(False)
        CType(Me.dgvMails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpNotifications.ResumeLayout(False)
        Me.tpNotifications.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
