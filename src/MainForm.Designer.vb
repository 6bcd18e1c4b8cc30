<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.menuMain = New MenuStrip()
        Me.mnuProject = New ToolStripMenuItem()
        Me.mnuProjectNew = New ToolStripMenuItem()
        Me.mnuProjectEdit = New ToolStripMenuItem()
        Me.mnuProjectDelete = New ToolStripMenuItem()
        Me.mnuAddScreenshot = New ToolStripMenuItem()
        Me.mnuAddProjectNote = New ToolStripMenuItem()
        Me.mnuBackup = New ToolStripMenuItem()
        Me.mnuRestore = New ToolStripMenuItem()
        Me.mnuPortable = New ToolStripMenuItem()
        Me.mnuExit = New ToolStripMenuItem()
        Me.mnuHelp = New ToolStripMenuItem()
        Me.mnuAbout = New ToolStripMenuItem()
        Me.splitMain = New SplitContainer()
        Me.splitRight = New SplitContainer()
        Me.splitBottom = New SplitContainer()
        Me.pnlProjects = New Panel()
        Me.pnlProjectHeader = New Panel()
        Me.lblProjects = New Label()
        Me.txtSearch = New TextBox()
        Me.btnNew = New Button()
        Me.btnEdit = New Button()
        Me.btnDelete = New Button()
        Me.lstProjects = New ListView()
        Me.colName = New ColumnHeader()
        Me.colType = New ColumnHeader()
        Me.colVersion = New ColumnHeader()
        Me.colStatus = New ColumnHeader()
        Me.colStarted = New ColumnHeader()
        Me.pnlDetails = New Panel()
        Me.pnlDetailsHeader = New Panel()
        Me.lblProjectTitleCaption = New Label()
        Me.lblProjectTitle = New Label()
        Me.detailsInfo = New TableLayoutPanel()
        Me.textLayout = New TableLayoutPanel()
        Me.lblTypeCaption = New Label()
        Me.lblVersionCaption = New Label()
        Me.lblStatusCaption = New Label()
        Me.lblStartedCaption = New Label()
        Me.lblWebsiteCaption = New Label()
        Me.lblRepositoryCaption = New Label()
        Me.lblLocalPathCaption = New Label()
        Me.lblTagsCaption = New Label()
        Me.lblProjectType = New Label()
        Me.lblVersion = New Label()
        Me.lblStatus = New Label()
        Me.lblStarted = New Label()
        Me.lblWebsite = New Label()
        Me.lblRepository = New Label()
        Me.lblLocalPath = New Label()
        Me.lblTags = New Label()
        Me.grpDescription = New GroupBox()
        Me.grpNotes = New GroupBox()
        Me.txtDescription = New TextBox()
        Me.txtNotes = New TextBox()
        Me.lstProjectNotes = New ListView()
        Me.colNoteDate = New ColumnHeader()
        Me.colNoteText = New ColumnHeader()
        Me.pnlProjectNoteButtons = New FlowLayoutPanel()
        Me.btnAddProjectNote = New Button()
        Me.btnEditProjectNote = New Button()
        Me.btnDeleteProjectNote = New Button()
        Me.pnlProjectActions = New FlowLayoutPanel()
        Me.btnOpenFolder = New Button()
        Me.btnPortable = New Button()
        Me.btnBackup = New Button()
        Me.btnRestore = New Button()
        Me.pnlSnippets = New Panel()
        Me.pnlSnippetHeader = New Panel()
        Me.lstSnippets = New ListView()
        Me.colSnippet = New ColumnHeader()
        Me.colLanguage = New ColumnHeader()
        Me.btnAddSnippet = New Button()
        Me.btnEditSnippet = New Button()
        Me.btnDeleteSnippet = New Button()
        Me.lblSnippetName = New Label()
        Me.txtSnippet = New RichTextBox()
        Me.btnCopySnippet = New Button()
        Me.pnlScreenshots = New Panel()
        Me.pnlScreenshotHeader = New Panel()
        Me.pnlScreenshotButtons = New FlowLayoutPanel()
        Me.flowScreenshots = New FlowLayoutPanel()
        Me.btnAddScreenshot = New Button()
        Me.btnOpenScreenshot = New Button()
        Me.btnRemoveScreenshot = New Button()
        Me.lblScreenshots = New Label()
        Me.menuMain.SuspendLayout()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        CType(Me.splitRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitRight.Panel1.SuspendLayout()
        Me.splitRight.Panel2.SuspendLayout()
        Me.splitRight.SuspendLayout()
        CType(Me.splitBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitBottom.Panel1.SuspendLayout()
        Me.splitBottom.Panel2.SuspendLayout()
        Me.splitBottom.SuspendLayout()
        Me.pnlProjects.SuspendLayout()
        Me.pnlProjectHeader.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.pnlDetailsHeader.SuspendLayout()
        Me.detailsInfo.SuspendLayout()
        Me.grpDescription.SuspendLayout()
        Me.grpNotes.SuspendLayout()
        Me.pnlProjectNoteButtons.SuspendLayout()
        Me.pnlProjectActions.SuspendLayout()
        Me.pnlSnippets.SuspendLayout()
        Me.pnlSnippetHeader.SuspendLayout()
        Me.pnlScreenshots.SuspendLayout()
        Me.pnlScreenshotHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.Dock = DockStyle.Top
        Me.menuMain.Font = New Font("Segoe UI", 10.0F, FontStyle.Regular)
        Me.menuMain.Items.AddRange(New ToolStripItem() {Me.mnuProject, Me.mnuHelp})
        Me.menuMain.Location = New Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New Size(1440, 28)
        '
        'mnuProject
        '
        Me.mnuProject.Text = "&Project"
        Me.mnuProject.DropDownItems.AddRange(New ToolStripItem() {Me.mnuProjectNew, Me.mnuProjectEdit, Me.mnuProjectDelete, Me.mnuAddScreenshot, Me.mnuAddProjectNote, New ToolStripSeparator(), Me.mnuBackup, Me.mnuRestore, Me.mnuPortable, New ToolStripSeparator(), Me.mnuExit})
        Me.mnuProjectNew.Text = "&New Project"
        Me.mnuProjectEdit.Text = "&Edit Project"
        Me.mnuProjectDelete.Text = "&Delete Project"
        Me.mnuAddScreenshot.Text = "Add &Screenshot..."
        Me.mnuAddScreenshot.Enabled = False
        Me.mnuAddProjectNote.Text = "Add Project &Note..."
        Me.mnuAddProjectNote.Enabled = False
        Me.mnuBackup.Text = "&Backup Database && Files..."
        Me.mnuRestore.Text = "&Restore Backup..."
        Me.mnuPortable.Text = "Make &Portable on USB..."
        Me.mnuExit.Text = "E&xit"
        '
        'mnuHelp
        '
        Me.mnuHelp.Text = "&Help"
        Me.mnuHelp.DropDownItems.Add(Me.mnuAbout)
        Me.mnuAbout.Text = "&About Legion"
        '
        'splitMain
        '
        Me.splitMain.Dock = DockStyle.Fill
        Me.splitMain.FixedPanel = FixedPanel.Panel1
        Me.splitMain.IsSplitterFixed = False
        Me.splitMain.Location = New Point(0, 28)
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Orientation = Orientation.Vertical
        Me.splitMain.Panel1MinSize = 0
        Me.splitMain.Panel2MinSize = 0
        Me.splitMain.SplitterDistance = 1
        Me.splitMain.SplitterWidth = 6
        Me.splitMain.Panel1.Controls.Add(Me.pnlProjects)
        Me.splitMain.Panel2.Controls.Add(Me.splitRight)
        '
        'pnlProjects
        '
        Me.pnlProjects.Dock = DockStyle.Fill
        Me.pnlProjects.Padding = New Padding(10)
        Me.pnlProjects.BackColor = Color.FromArgb(245, 246, 248)
        '
        'pnlProjectHeader
        '
        Me.pnlProjectHeader.Dock = DockStyle.Top
        Me.pnlProjectHeader.Height = 122
        Me.pnlProjectHeader.Padding = New Padding(2, 0, 2, 8)
        Me.pnlProjectHeader.BackColor = Color.FromArgb(245, 246, 248)
        '
        'lblProjects
        '
        Me.lblProjects.AutoSize = True
        Me.lblProjects.Font = New Font("Segoe UI Semibold", 16.0F, FontStyle.Bold)
        Me.lblProjects.Location = New Point(2, 0)
        Me.lblProjects.Text = "Projects"
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.txtSearch.Font = New Font("Segoe UI", 10.0F)
        Me.txtSearch.Location = New Point(2, 38)
        Me.txtSearch.Size = New Size(382, 25)
        '
        'btnNew
        '
        Me.btnNew.Text = "New Project"
        Me.btnNew.Font = New Font("Segoe UI Semibold", 9.0F, FontStyle.Bold)
        Me.btnNew.Size = New Size(112, 32)
        Me.btnNew.Location = New Point(2, 78)
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.Font = New Font("Segoe UI", 9.0F)
        Me.btnEdit.Size = New Size(82, 32)
        Me.btnEdit.Location = New Point(122, 78)
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.Font = New Font("Segoe UI", 9.0F)
        Me.btnDelete.Size = New Size(82, 32)
        Me.btnDelete.Location = New Point(212, 78)
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.pnlProjectHeader.Controls.AddRange(New Control() {Me.lblProjects, Me.txtSearch, Me.btnNew, Me.btnEdit, Me.btnDelete})
        '
        'lstProjects
        '
        Me.lstProjects.Dock = DockStyle.Fill
        Me.lstProjects.View = View.Details
        Me.lstProjects.FullRowSelect = True
        Me.lstProjects.GridLines = False
        Me.lstProjects.HideSelection = False
        Me.lstProjects.MultiSelect = False
        Me.lstProjects.BorderStyle = BorderStyle.FixedSingle
        Me.lstProjects.Font = New Font("Segoe UI", 9.0F)
        Me.lstProjects.Columns.AddRange(New ColumnHeader() {Me.colName, Me.colType, Me.colVersion, Me.colStatus, Me.colStarted})
        Me.colName.Text = "Project"
        Me.colName.Width = 155
        Me.colType.Text = "Type"
        Me.colType.Width = 85
        Me.colVersion.Text = "Version"
        Me.colVersion.Width = 75
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 85
        Me.colStarted.Text = "Started"
        Me.colStarted.Width = 90
        Me.pnlProjects.Controls.Add(Me.lstProjects)
        Me.pnlProjects.Controls.Add(Me.pnlProjectHeader)
        '
        'splitRight
        '
        Me.splitRight.Dock = DockStyle.Fill
        Me.splitRight.Orientation = Orientation.Horizontal
        Me.splitRight.Panel1MinSize = 0
        Me.splitRight.Panel2MinSize = 0
        Me.splitRight.SplitterDistance = 1
        Me.splitRight.SplitterWidth = 6
        Me.splitRight.Panel1.Controls.Add(Me.pnlDetails)
        Me.splitRight.Panel2.Controls.Add(Me.splitBottom)
        '
        'pnlDetails
        '
        Me.pnlDetails.Dock = DockStyle.Fill
        Me.pnlDetails.Padding = New Padding(14, 10, 14, 10)
        Me.pnlDetails.BackColor = SystemColors.Window
        '
        'pnlDetailsHeader
        '
        Me.pnlDetailsHeader.Dock = DockStyle.Top
        Me.pnlDetailsHeader.Height = 62
        Me.lblProjectTitleCaption.AutoSize = True
        Me.lblProjectTitleCaption.Font = New Font("Segoe UI Semibold", 8.5F, FontStyle.Bold)
        Me.lblProjectTitleCaption.ForeColor = Color.FromArgb(90, 95, 105)
        Me.lblProjectTitleCaption.Location = New Point(0, 0)
        Me.lblProjectTitleCaption.Text = "PROJECT DETAILS"
        Me.lblProjectTitle.AutoEllipsis = True
        Me.lblProjectTitle.Font = New Font("Segoe UI Semibold", 20.0F, FontStyle.Bold)
        Me.lblProjectTitle.Location = New Point(0, 18)
        Me.lblProjectTitle.Size = New Size(900, 36)
        Me.lblProjectTitle.Text = "No project selected"
        Me.lblProjectTitle.TextAlign = ContentAlignment.MiddleLeft
        Me.pnlDetailsHeader.Controls.AddRange(New Control() {Me.lblProjectTitleCaption, Me.lblProjectTitle})
        '
        'detailsInfo
        '
        Me.detailsInfo.Dock = DockStyle.Top
        Me.detailsInfo.Height = 112
        Me.detailsInfo.ColumnCount = 4
        Me.detailsInfo.RowCount = 4
        Me.detailsInfo.Padding = New Padding(0, 0, 0, 6)
        Me.detailsInfo.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 82.0F))
        Me.detailsInfo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        Me.detailsInfo.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 92.0F))
        Me.detailsInfo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50.0F))
        For rowIndex As Integer = 0 To 3
            Me.detailsInfo.RowStyles.Add(New RowStyle(SizeType.Percent, 25.0F))
        Next
        ConfigureCaption(Me.lblTypeCaption, "Type")
        ConfigureCaption(Me.lblVersionCaption, "Version")
        ConfigureCaption(Me.lblStatusCaption, "Status")
        ConfigureCaption(Me.lblStartedCaption, "Started")
        ConfigureCaption(Me.lblWebsiteCaption, "Website")
        ConfigureCaption(Me.lblRepositoryCaption, "Repository")
        ConfigureCaption(Me.lblLocalPathCaption, "Local path")
        ConfigureCaption(Me.lblTagsCaption, "Tags")
        ConfigureValueLabel(Me.lblProjectType)
        ConfigureValueLabel(Me.lblVersion)
        ConfigureValueLabel(Me.lblStatus)
        ConfigureValueLabel(Me.lblStarted)
        ConfigureValueLabel(Me.lblWebsite)
        ConfigureValueLabel(Me.lblRepository)
        ConfigureValueLabel(Me.lblLocalPath)
        ConfigureValueLabel(Me.lblTags)
        Me.detailsInfo.Controls.Add(Me.lblTypeCaption, 0, 0)
        Me.detailsInfo.Controls.Add(Me.lblProjectType, 1, 0)
        Me.detailsInfo.Controls.Add(Me.lblVersionCaption, 2, 0)
        Me.detailsInfo.Controls.Add(Me.lblVersion, 3, 0)
        Me.detailsInfo.Controls.Add(Me.lblStatusCaption, 0, 1)
        Me.detailsInfo.Controls.Add(Me.lblStatus, 1, 1)
        Me.detailsInfo.Controls.Add(Me.lblStartedCaption, 2, 1)
        Me.detailsInfo.Controls.Add(Me.lblStarted, 3, 1)
        Me.detailsInfo.Controls.Add(Me.lblWebsiteCaption, 0, 2)
        Me.detailsInfo.Controls.Add(Me.lblWebsite, 1, 2)
        Me.detailsInfo.Controls.Add(Me.lblRepositoryCaption, 2, 2)
        Me.detailsInfo.Controls.Add(Me.lblRepository, 3, 2)
        Me.detailsInfo.Controls.Add(Me.lblLocalPathCaption, 0, 3)
        Me.detailsInfo.Controls.Add(Me.lblLocalPath, 1, 3)
        Me.detailsInfo.Controls.Add(Me.lblTagsCaption, 2, 3)
        Me.detailsInfo.Controls.Add(Me.lblTags, 3, 3)
        '
        'grpDescription
        '
        Me.grpDescription.Dock = DockStyle.Fill
        Me.grpDescription.Text = "Description"
        Me.grpDescription.Font = New Font("Segoe UI Semibold", 9.0F, FontStyle.Bold)
        Me.grpDescription.Padding = New Padding(8, 8, 8, 8)
        Me.grpDescription.Controls.Add(Me.txtDescription)
        Me.txtDescription.Dock = DockStyle.Fill
        Me.txtDescription.Font = New Font("Segoe UI", 9.5F)
        Me.txtDescription.Multiline = True
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = ScrollBars.Vertical
        Me.txtDescription.BorderStyle = BorderStyle.FixedSingle
        '
        'grpNotes
        '
        Me.grpNotes.Dock = DockStyle.Fill
        Me.grpNotes.Text = "Project Notes"
        Me.grpNotes.Font = New Font("Segoe UI Semibold", 9.0F, FontStyle.Bold)
        Me.grpNotes.Padding = New Padding(8, 8, 8, 8)
        Me.lstProjectNotes.Dock = DockStyle.Fill
        Me.lstProjectNotes.View = View.Details
        Me.lstProjectNotes.FullRowSelect = True
        Me.lstProjectNotes.HideSelection = False
        Me.lstProjectNotes.MultiSelect = False
        Me.lstProjectNotes.BorderStyle = BorderStyle.FixedSingle
        Me.lstProjectNotes.Font = New Font("Segoe UI", 9.0F)
        Me.colNoteDate.Text = "Date / Time"
        Me.colNoteDate.Width = 145
        Me.colNoteText.Text = "Note"
        Me.colNoteText.Width = 360
        Me.lstProjectNotes.Columns.AddRange(New ColumnHeader() {Me.colNoteDate, Me.colNoteText})
        Me.pnlProjectNoteButtons.Dock = DockStyle.Bottom
        Me.pnlProjectNoteButtons.Height = 34
        Me.pnlProjectNoteButtons.FlowDirection = FlowDirection.LeftToRight
        Me.pnlProjectNoteButtons.WrapContents = False
        Me.pnlProjectNoteButtons.Padding = New Padding(0, 4, 0, 0)
        Me.btnAddProjectNote.Text = "Add Note"
        Me.btnAddProjectNote.Size = New Size(82, 28)
        Me.btnEditProjectNote.Text = "Edit"
        Me.btnEditProjectNote.Size = New Size(72, 28)
        Me.btnDeleteProjectNote.Text = "Delete"
        Me.btnDeleteProjectNote.Size = New Size(82, 28)
        Me.pnlProjectNoteButtons.Controls.Add(Me.btnAddProjectNote)
        Me.pnlProjectNoteButtons.Controls.Add(Me.btnEditProjectNote)
        Me.pnlProjectNoteButtons.Controls.Add(Me.btnDeleteProjectNote)
        Me.grpNotes.Controls.Add(Me.lstProjectNotes)
        Me.grpNotes.Controls.Add(Me.pnlProjectNoteButtons)
        '
        'textLayout
        '
        Me.textLayout.Dock = DockStyle.Fill
        Me.textLayout.ColumnCount = 2
        Me.textLayout.RowCount = 1
        Me.textLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60.0F))
        Me.textLayout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40.0F))
        Me.textLayout.Controls.Add(Me.grpDescription, 0, 0)
        Me.textLayout.Controls.Add(Me.grpNotes, 1, 0)
        Me.pnlDetails.Controls.Add(Me.textLayout)
        '
        'pnlProjectActions
        '
        Me.pnlProjectActions.Dock = DockStyle.Bottom
        Me.pnlProjectActions.Height = 48
        Me.pnlProjectActions.FlowDirection = FlowDirection.LeftToRight
        Me.pnlProjectActions.WrapContents = False
        Me.pnlProjectActions.Padding = New Padding(0, 8, 0, 0)
        Me.pnlProjectActions.Controls.Add(Me.btnOpenFolder)
        Me.pnlProjectActions.Controls.Add(Me.btnPortable)
        Me.pnlProjectActions.Controls.Add(Me.btnBackup)
        Me.pnlProjectActions.Controls.Add(Me.btnRestore)
        ConfigureActionButton(Me.btnOpenFolder, "Open Folder", 110)
        ConfigureActionButton(Me.btnPortable, "Portable USB", 110)
        ConfigureActionButton(Me.btnBackup, "Backup", 90)
        ConfigureActionButton(Me.btnRestore, "Restore", 90)
        Me.pnlDetails.Controls.Add(Me.pnlProjectActions)
        Me.pnlDetails.Controls.Add(Me.detailsInfo)
        Me.pnlDetails.Controls.Add(Me.pnlDetailsHeader)
        '
        'splitBottom
        '
        Me.splitBottom.Dock = DockStyle.Fill
        Me.splitBottom.Orientation = Orientation.Vertical
        Me.splitBottom.Panel1MinSize = 0
        Me.splitBottom.Panel2MinSize = 0
        Me.splitBottom.SplitterDistance = 1
        Me.splitBottom.SplitterWidth = 6
        Me.splitBottom.Panel1.Controls.Add(Me.pnlSnippets)
        Me.splitBottom.Panel2.Controls.Add(Me.pnlScreenshots)
        '
        'pnlSnippets
        '
        Me.pnlSnippets.Dock = DockStyle.Fill
        Me.pnlSnippets.Padding = New Padding(12, 10, 12, 10)
        Me.pnlSnippets.BackColor = SystemColors.Window
        Me.pnlSnippetHeader.Dock = DockStyle.Top
        Me.pnlSnippetHeader.Height = 42
        Me.lblSnippetName.AutoEllipsis = True
        Me.lblSnippetName.Font = New Font("Segoe UI Semibold", 10.0F, FontStyle.Bold)
        Me.lblSnippetName.Location = New Point(0, 5)
        Me.lblSnippetName.Size = New Size(340, 28)
        Me.lblSnippetName.Text = "No snippet selected"
        Me.lblSnippetName.TextAlign = ContentAlignment.MiddleLeft
        Me.btnAddSnippet.Text = "New"
        Me.btnAddSnippet.Size = New Size(70, 30)
        Me.btnAddSnippet.Location = New Point(355, 3)
        Me.btnEditSnippet.Text = "Edit"
        Me.btnEditSnippet.Size = New Size(70, 30)
        Me.btnEditSnippet.Location = New Point(430, 3)
        Me.btnDeleteSnippet.Text = "Delete"
        Me.btnDeleteSnippet.Size = New Size(78, 30)
        Me.btnDeleteSnippet.Location = New Point(505, 3)
        Me.pnlSnippetHeader.Controls.AddRange(New Control() {Me.lblSnippetName, Me.btnAddSnippet, Me.btnEditSnippet, Me.btnDeleteSnippet})
        Me.lstSnippets.Dock = DockStyle.Top
        Me.lstSnippets.Height = 125
        Me.lstSnippets.View = View.Details
        Me.lstSnippets.FullRowSelect = True
        Me.lstSnippets.HideSelection = False
        Me.lstSnippets.MultiSelect = False
        Me.lstSnippets.BorderStyle = BorderStyle.FixedSingle
        Me.lstSnippets.Font = New Font("Segoe UI", 9.0F)
        Me.lstSnippets.Columns.AddRange(New ColumnHeader() {Me.colSnippet, Me.colLanguage})
        Me.colSnippet.Text = "Snippet"
        Me.colSnippet.Width = 360
        Me.colLanguage.Text = "Language"
        Me.colLanguage.Width = 120
        Me.txtSnippet.Dock = DockStyle.Fill
        Me.txtSnippet.Font = New Font("Consolas", 10.0F)
        Me.txtSnippet.BackColor = Color.FromArgb(30, 33, 38)
        Me.txtSnippet.ForeColor = Color.WhiteSmoke
        Me.txtSnippet.BorderStyle = BorderStyle.FixedSingle
        Me.txtSnippet.WordWrap = False
        Me.txtSnippet.ScrollBars = RichTextBoxScrollBars.Both
        Me.btnCopySnippet.Text = "Copy Code"
        Me.btnCopySnippet.Dock = DockStyle.Bottom
        Me.btnCopySnippet.Height = 32
        Me.btnCopySnippet.Width = 100
        Me.pnlSnippets.Controls.Add(Me.txtSnippet)
        Me.pnlSnippets.Controls.Add(Me.lstSnippets)
        Me.pnlSnippets.Controls.Add(Me.pnlSnippetHeader)
        Me.pnlSnippets.Controls.Add(Me.btnCopySnippet)
        '
        'pnlScreenshots
        '
        Me.pnlScreenshots.Dock = DockStyle.Fill
        Me.pnlScreenshots.Padding = New Padding(12, 10, 12, 10)
        Me.pnlScreenshots.BackColor = SystemColors.Window
        Me.pnlScreenshotHeader.Dock = DockStyle.Top
        Me.pnlScreenshotHeader.Height = 42
        Me.lblScreenshots.AutoSize = True
        Me.lblScreenshots.Font = New Font("Segoe UI Semibold", 12.0F, FontStyle.Bold)
        Me.lblScreenshots.Location = New Point(0, 4)
        Me.lblScreenshots.Text = "Screenshots"
        Me.btnAddScreenshot.Text = "Add Screenshot..."
        Me.btnAddScreenshot.Size = New Size(135, 30)
        Me.btnAddScreenshot.Margin = New Padding(6, 0, 0, 0)
        Me.btnOpenScreenshot.Text = "Open"
        Me.btnOpenScreenshot.Size = New Size(72, 30)
        Me.btnOpenScreenshot.Margin = New Padding(6, 0, 0, 0)
        Me.btnRemoveScreenshot.Text = "Remove"
        Me.btnRemoveScreenshot.Size = New Size(82, 30)
        Me.btnRemoveScreenshot.Margin = New Padding(6, 0, 0, 0)
        Me.pnlScreenshotButtons.Dock = DockStyle.Right
        Me.pnlScreenshotButtons.AutoSize = True
        Me.pnlScreenshotButtons.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.pnlScreenshotButtons.FlowDirection = FlowDirection.LeftToRight
        Me.pnlScreenshotButtons.WrapContents = False
        Me.pnlScreenshotButtons.Height = 32
        Me.pnlScreenshotButtons.Padding = New Padding(0, 0, 0, 0)
        Me.pnlScreenshotButtons.Controls.Add(Me.btnRemoveScreenshot)
        Me.pnlScreenshotButtons.Controls.Add(Me.btnOpenScreenshot)
        Me.pnlScreenshotButtons.Controls.Add(Me.btnAddScreenshot)
        Me.pnlScreenshotHeader.Controls.Add(Me.pnlScreenshotButtons)
        Me.pnlScreenshotHeader.Controls.Add(Me.lblScreenshots)
        Me.flowScreenshots.Dock = DockStyle.Fill
        Me.flowScreenshots.AutoScroll = True
        Me.flowScreenshots.WrapContents = True
        Me.flowScreenshots.FlowDirection = FlowDirection.LeftToRight
        Me.flowScreenshots.Padding = New Padding(2)
        Me.flowScreenshots.BorderStyle = BorderStyle.FixedSingle
        Me.pnlScreenshots.Controls.Add(Me.flowScreenshots)
        Me.pnlScreenshots.Controls.Add(Me.pnlScreenshotHeader)
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New SizeF(7.0F, 15.0F)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = SystemColors.Window
        Me.ClientSize = New Size(1440, 900)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.menuMain)
        Me.MainMenuStrip = Me.menuMain
        Me.MinimumSize = New Size(1200, 760)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Legion: Projects Manager"
        Me.WindowState = FormWindowState.Maximized
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        Me.splitRight.Panel1.ResumeLayout(False)
        Me.splitRight.Panel2.ResumeLayout(False)
        CType(Me.splitRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitRight.ResumeLayout(False)
        Me.splitBottom.Panel1.ResumeLayout(False)
        Me.splitBottom.Panel2.ResumeLayout(False)
        CType(Me.splitBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitBottom.ResumeLayout(False)
        Me.pnlProjects.ResumeLayout(False)
        Me.pnlProjectHeader.ResumeLayout(False)
        Me.pnlProjectHeader.PerformLayout()
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetailsHeader.ResumeLayout(False)
        Me.pnlDetailsHeader.PerformLayout()
        Me.detailsInfo.ResumeLayout(False)
        Me.textLayout.ResumeLayout(False)
        Me.grpDescription.ResumeLayout(False)
        Me.grpDescription.PerformLayout()
        Me.grpNotes.ResumeLayout(False)
        Me.pnlProjectNoteButtons.ResumeLayout(False)
        Me.grpNotes.PerformLayout()
        Me.pnlProjectActions.ResumeLayout(False)
        Me.pnlSnippets.ResumeLayout(False)
        Me.pnlSnippetHeader.ResumeLayout(False)
        Me.pnlScreenshotHeader.ResumeLayout(False)
        Me.pnlScreenshotHeader.PerformLayout()
        Me.pnlScreenshots.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private menuMain As MenuStrip
    Friend WithEvents mnuProject As ToolStripMenuItem
    Friend WithEvents mnuProjectNew As ToolStripMenuItem
    Friend WithEvents mnuProjectEdit As ToolStripMenuItem
    Friend WithEvents mnuProjectDelete As ToolStripMenuItem
    Friend WithEvents mnuAddScreenshot As ToolStripMenuItem
    Friend WithEvents mnuAddProjectNote As ToolStripMenuItem
    Friend WithEvents mnuBackup As ToolStripMenuItem
    Friend WithEvents mnuRestore As ToolStripMenuItem
    Friend WithEvents mnuPortable As ToolStripMenuItem
    Friend WithEvents mnuExit As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents mnuAbout As ToolStripMenuItem
    Private splitMain As SplitContainer
    Private splitRight As SplitContainer
    Private splitBottom As SplitContainer
    Private pnlProjects As Panel
    Private pnlProjectHeader As Panel
    Private lblProjects As Label
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents btnNew As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents lstProjects As ListView
    Private colName As ColumnHeader
    Private colType As ColumnHeader
    Private colVersion As ColumnHeader
    Private colStatus As ColumnHeader
    Private colStarted As ColumnHeader
    Private pnlDetails As Panel
    Private pnlDetailsHeader As Panel
    Private lblProjectTitleCaption As Label
    Friend WithEvents lblProjectTitle As Label
    Private detailsInfo As TableLayoutPanel
    Private textLayout As TableLayoutPanel
    Private lblTypeCaption As Label
    Private lblVersionCaption As Label
    Private lblStatusCaption As Label
    Private lblStartedCaption As Label
    Private lblWebsiteCaption As Label
    Private lblRepositoryCaption As Label
    Private lblLocalPathCaption As Label
    Private lblTagsCaption As Label
    Friend WithEvents lblProjectType As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents lblStatus As Label
    Friend WithEvents lblStarted As Label
    Friend WithEvents lblWebsite As Label
    Friend WithEvents lblRepository As Label
    Friend WithEvents lblLocalPath As Label
    Friend WithEvents lblTags As Label
    Private grpDescription As GroupBox
    Private grpNotes As GroupBox
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents txtNotes As TextBox
    Friend WithEvents lstProjectNotes As ListView
    Private colNoteDate As ColumnHeader
    Private colNoteText As ColumnHeader
    Private pnlProjectNoteButtons As FlowLayoutPanel
    Friend WithEvents btnAddProjectNote As Button
    Friend WithEvents btnEditProjectNote As Button
    Friend WithEvents btnDeleteProjectNote As Button
    Private pnlProjectActions As FlowLayoutPanel
    Friend WithEvents btnOpenFolder As Button
    Friend WithEvents btnPortable As Button
    Friend WithEvents btnBackup As Button
    Friend WithEvents btnRestore As Button
    Private pnlSnippets As Panel
    Private pnlSnippetHeader As Panel
    Friend WithEvents lstSnippets As ListView
    Private colSnippet As ColumnHeader
    Private colLanguage As ColumnHeader
    Friend WithEvents btnAddSnippet As Button
    Friend WithEvents btnEditSnippet As Button
    Friend WithEvents btnDeleteSnippet As Button
    Friend WithEvents lblSnippetName As Label
    Friend WithEvents txtSnippet As RichTextBox
    Friend WithEvents btnCopySnippet As Button
    Private pnlScreenshots As Panel
    Private pnlScreenshotHeader As Panel
    Private pnlScreenshotButtons As FlowLayoutPanel
    Friend WithEvents flowScreenshots As FlowLayoutPanel
    Friend WithEvents btnAddScreenshot As Button
    Friend WithEvents btnOpenScreenshot As Button
    Friend WithEvents btnRemoveScreenshot As Button
    Private lblScreenshots As Label
End Class
