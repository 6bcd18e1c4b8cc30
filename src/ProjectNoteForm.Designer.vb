<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectNoteForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Private lblDate As Label
    Private lblNote As Label
    Friend WithEvents dtpNoteDate As DateTimePicker
    Friend WithEvents txtNote As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        lblDate = New Label()
        lblNote = New Label()
        dtpNoteDate = New DateTimePicker()
        txtNote = New TextBox()
        btnOK = New Button()
        btnCancel = New Button()
        SuspendLayout()
        ' 
        ' lblDate
        ' 
        lblDate.AutoSize = True
        lblDate.Font = New Drawing.Font("Segoe UI Semibold", 9F, Drawing.FontStyle.Bold)
        lblDate.Location = New Drawing.Point(18, 18)
        lblDate.Text = "Date / Time"
        ' 
        ' dtpNoteDate
        ' 
        dtpNoteDate.Format = DateTimePickerFormat.Custom
        dtpNoteDate.CustomFormat = "yyyy-MM-dd  HH:mm"
        dtpNoteDate.ShowUpDown = True
        dtpNoteDate.Location = New Drawing.Point(105, 14)
        dtpNoteDate.Size = New Drawing.Size(190, 23)
        ' 
        ' lblNote
        ' 
        lblNote.AutoSize = True
        lblNote.Font = New Drawing.Font("Segoe UI Semibold", 9F, Drawing.FontStyle.Bold)
        lblNote.Location = New Drawing.Point(18, 55)
        lblNote.Text = "Note"
        ' 
        ' txtNote
        ' 
        txtNote.Location = New Drawing.Point(18, 78)
        txtNote.Multiline = True
        txtNote.AcceptsReturn = True
        txtNote.ScrollBars = ScrollBars.Vertical
        txtNote.Font = New Drawing.Font("Segoe UI", 10F)
        txtNote.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        txtNote.Size = New Drawing.Size(514, 185)
        ' 
        ' btnOK
        ' 
        btnOK.Text = "Save Note"
        btnOK.Size = New Drawing.Size(100, 32)
        btnOK.Location = New Drawing.Point(322, 280)
        btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ' 
        ' btnCancel
        ' 
        btnCancel.Text = "Cancel"
        btnCancel.Size = New Drawing.Size(100, 32)
        btnCancel.Location = New Drawing.Point(432, 280)
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        ' 
        ' ProjectNoteForm
        ' 
        AcceptButton = btnOK
        CancelButton = btnCancel
        ClientSize = New Drawing.Size(550, 330)
        FormBorderStyle = FormBorderStyle.Sizable
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New Drawing.Size(500, 300)
        StartPosition = FormStartPosition.CenterParent
        Text = "Project Note"
        Controls.Add(lblDate)
        Controls.Add(dtpNoteDate)
        Controls.Add(lblNote)
        Controls.Add(txtNote)
        Controls.Add(btnOK)
        Controls.Add(btnCancel)
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
