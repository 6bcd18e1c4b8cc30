<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProjectEditForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Private pnlRoot As System.Windows.Forms.Panel
    Private tlpFields As System.Windows.Forms.TableLayoutPanel
    Private pnlButtons As System.Windows.Forms.Panel
    Private pnlLocalPath As System.Windows.Forms.Panel
    Private pnlCompleted As System.Windows.Forms.Panel
    Private lblName As System.Windows.Forms.Label
    Private lblType As System.Windows.Forms.Label
    Private lblVersion As System.Windows.Forms.Label
    Private lblStatus As System.Windows.Forms.Label
    Private lblStarted As System.Windows.Forms.Label
    Private lblCompleted As System.Windows.Forms.Label
    Private lblWebsite As System.Windows.Forms.Label
    Private lblRepository As System.Windows.Forms.Label
    Private lblLocalPath As System.Windows.Forms.Label
    Private lblTags As System.Windows.Forms.Label
    Private lblDescription As System.Windows.Forms.Label
    Private lblNotes As System.Windows.Forms.Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents cboType As ComboBox
    Friend WithEvents txtVersion As TextBox
    Friend WithEvents cboStatus As ComboBox
    Friend WithEvents dtpStarted As DateTimePicker
    Friend WithEvents dtpCompleted As DateTimePicker
    Friend WithEvents chkCompleted As CheckBox
    Friend WithEvents txtWebsite As TextBox
    Friend WithEvents txtRepository As TextBox
    Friend WithEvents txtLocalPath As TextBox
    Friend WithEvents btnBrowse As Button
    Friend WithEvents txtTags As TextBox
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents txtNotes As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlRoot = New System.Windows.Forms.Panel
        Me.tlpFields = New System.Windows.Forms.TableLayoutPanel
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.pnlLocalPath = New System.Windows.Forms.Panel
        Me.pnlCompleted = New System.Windows.Forms.Panel
        Me.lblName = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblStarted = New System.Windows.Forms.Label
        Me.lblCompleted = New System.Windows.Forms.Label
        Me.lblWebsite = New System.Windows.Forms.Label
        Me.lblRepository = New System.Windows.Forms.Label
        Me.lblLocalPath = New System.Windows.Forms.Label
        Me.lblTags = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblNotes = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.txtVersion = New System.Windows.Forms.TextBox
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.dtpStarted = New System.Windows.Forms.DateTimePicker
        Me.dtpCompleted = New System.Windows.Forms.DateTimePicker
        Me.chkCompleted = New System.Windows.Forms.CheckBox
        Me.txtWebsite = New System.Windows.Forms.TextBox
        Me.txtRepository = New System.Windows.Forms.TextBox
        Me.txtLocalPath = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtTags = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tlpFields.SuspendLayout()
        Me.pnlRoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'Shared input font
        '
        Dim inputFont As New System.Drawing.Font("Segoe UI", 9.0!)
        For Each ctl As Control In New Control() {txtName, cboType, txtVersion, cboStatus, dtpStarted, dtpCompleted, chkCompleted,
                txtWebsite, txtRepository, txtLocalPath, txtTags, txtDescription, txtNotes}
            ctl.Font = inputFont
        Next
        '
        'pnlRoot
        '
        Me.pnlRoot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRoot.Padding = New System.Windows.Forms.Padding(22, 18, 22, 0)
        Me.pnlRoot.AutoScroll = True
        Me.pnlRoot.BackColor = System.Drawing.SystemColors.Window
        '
        'tlpFields
        '
        Me.tlpFields.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpFields.AutoSize = True
        Me.tlpFields.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpFields.ColumnCount = 4
        Me.tlpFields.RowCount = 10
        Me.tlpFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tlpFields.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        For i As Integer = 0 To 9
            Me.tlpFields.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
        Next
        '
        'Caption labels
        '
        ConfigureCaption(lblName, "Project Name *")
        ConfigureCaption(lblType, "Type")
        ConfigureCaption(lblVersion, "Version")
        ConfigureCaption(lblStatus, "Status")
        ConfigureCaption(lblStarted, "Date Started")
        ConfigureCaption(lblCompleted, "Date Completed")
        ConfigureCaption(lblWebsite, "Website")
        ConfigureCaption(lblRepository, "Repository")
        ConfigureCaption(lblLocalPath, "Local Path")
        ConfigureCaption(lblTags, "Tags")
        ConfigureCaption(lblDescription, "Description")
        ConfigureCaption(lblNotes, "Notes")
        '
        'Inputs
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.cboType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboType.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Items.AddRange(New Object() {"VB.NET", "C#", "Website", "JavaScript", "Python", "PowerShell", "Bash", "Music", "Graphics", "Game", "Other"})
        Me.cboType.Text = "VB.NET"
        Me.txtVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtVersion.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtVersion.Text = "1.0.0"
        Me.cboStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboStatus.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Items.AddRange(New Object() {"Idea", "Active", "Paused", "Complete", "Archived"})
        Me.cboStatus.Text = "Active"
        Me.dtpStarted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpStarted.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.dtpStarted.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'pnlCompleted
        '
        Me.pnlCompleted.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCompleted.Height = 27
        Me.pnlCompleted.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.chkCompleted.Text = "Completed"
        Me.chkCompleted.AutoSize = True
        Me.chkCompleted.Location = New System.Drawing.Point(0, 5)
        Me.dtpCompleted.Location = New System.Drawing.Point(96, 0)
        Me.dtpCompleted.Width = 160
        Me.dtpCompleted.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpCompleted.Enabled = False
        Me.pnlCompleted.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkCompleted, Me.dtpCompleted})
        '
        'Single-line fields
        '
        For Each tb As TextBox In New TextBox() {txtWebsite, txtRepository, txtTags}
            tb.Dock = System.Windows.Forms.DockStyle.Fill
            tb.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Next
        '
        'pnlLocalPath (browse button docked right)
        '
        Me.pnlLocalPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLocalPath.Height = 27
        Me.pnlLocalPath.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtLocalPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBrowse.Width = 90
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.pnlLocalPath.Controls.Add(Me.txtLocalPath)
        Me.pnlLocalPath.Controls.Add(Me.btnBrowse)
        '
        'Multiline inputs
        '
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Multiline = True
        Me.txtDescription.Height = 64
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Multiline = True
        Me.txtNotes.Height = 84
        Me.txtNotes.Margin = New System.Windows.Forms.Padding(3, 6, 3, 12)
        '
        'Place into grid
        '
        Me.tlpFields.Controls.Add(Me.lblName, 0, 0)
        Me.tlpFields.Controls.Add(Me.txtName, 1, 0)
        Me.tlpFields.SetColumnSpan(Me.txtName, 3)

        Me.tlpFields.Controls.Add(Me.lblType, 0, 1)
        Me.tlpFields.Controls.Add(Me.cboType, 1, 1)
        Me.tlpFields.Controls.Add(Me.lblVersion, 2, 1)
        Me.tlpFields.Controls.Add(Me.txtVersion, 3, 1)

        Me.tlpFields.Controls.Add(Me.lblStatus, 0, 2)
        Me.tlpFields.Controls.Add(Me.cboStatus, 1, 2)
        Me.tlpFields.Controls.Add(Me.lblStarted, 2, 2)
        Me.tlpFields.Controls.Add(Me.dtpStarted, 3, 2)

        Me.tlpFields.Controls.Add(Me.lblCompleted, 0, 3)
        Me.tlpFields.Controls.Add(Me.pnlCompleted, 1, 3)
        Me.tlpFields.SetColumnSpan(Me.pnlCompleted, 3)

        Me.tlpFields.Controls.Add(Me.lblWebsite, 0, 4)
        Me.tlpFields.Controls.Add(Me.txtWebsite, 1, 4)
        Me.tlpFields.SetColumnSpan(Me.txtWebsite, 3)

        Me.tlpFields.Controls.Add(Me.lblRepository, 0, 5)
        Me.tlpFields.Controls.Add(Me.txtRepository, 1, 5)
        Me.tlpFields.SetColumnSpan(Me.txtRepository, 3)

        Me.tlpFields.Controls.Add(Me.lblLocalPath, 0, 6)
        Me.tlpFields.Controls.Add(Me.pnlLocalPath, 1, 6)
        Me.tlpFields.SetColumnSpan(Me.pnlLocalPath, 3)

        Me.tlpFields.Controls.Add(Me.lblTags, 0, 7)
        Me.tlpFields.Controls.Add(Me.txtTags, 1, 7)
        Me.tlpFields.SetColumnSpan(Me.txtTags, 3)

        Me.tlpFields.Controls.Add(Me.lblDescription, 0, 8)
        Me.tlpFields.Controls.Add(Me.txtDescription, 1, 8)
        Me.tlpFields.SetColumnSpan(Me.txtDescription, 3)

        Me.tlpFields.Controls.Add(Me.lblNotes, 0, 9)
        Me.tlpFields.Controls.Add(Me.txtNotes, 1, 9)
        Me.tlpFields.SetColumnSpan(Me.txtNotes, 3)

        Me.pnlRoot.Controls.Add(Me.tlpFields)
        '
        'pnlButtons
        '
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Height = 56
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(0, 10, 22, 12)
        Me.pnlButtons.BackColor = System.Drawing.SystemColors.Window
        Me.btnOK.Text = "Save"
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnOK.Size = New System.Drawing.Size(96, 32)
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnCancel.Size = New System.Drawing.Size(88, 32)
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        '
        'ProjectEditForm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.pnlRoot)
        Me.Controls.Add(Me.pnlButtons)
        Me.ClientSize = New System.Drawing.Size(700, 640)
        Me.MinimumSize = New System.Drawing.Size(560, 420)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Information"
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tlpFields.ResumeLayout(False)
        Me.pnlRoot.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private Sub ConfigureCaption(ByVal label As Label, ByVal text As String)
        label.Text = text
        label.Font = New System.Drawing.Font("Segoe UI Semibold", 8.5!, System.Drawing.FontStyle.Bold)
        label.ForeColor = System.Drawing.Color.FromArgb(90, 95, 105)
        label.AutoSize = True
        label.Anchor = System.Windows.Forms.AnchorStyles.Left
        label.Margin = New System.Windows.Forms.Padding(3, 12, 3, 0)
        label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    End Sub

End Class
