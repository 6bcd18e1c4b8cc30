Imports System.Drawing
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnippetForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        lblTitle = New Label()
        lblLanguage = New Label()
        lblCode = New Label()
        lblNotes = New Label()
        txtTitle = New TextBox()
        cboLanguage = New ComboBox()
        txtCode = New RichTextBox()
        txtNotes = New TextBox()
        btnOK = New Button()
        btnCancel = New Button()
        SuspendLayout()
        ' 
        ' lblTitle
        ' 
        lblTitle.Text = "Snippet Title"
        lblTitle.Location = New System.Drawing.Point(12, 15)
        lblTitle.AutoSize = True
        ' 
        ' lblLanguage
        ' 
        lblLanguage.Text = "Language"
        lblLanguage.Location = New System.Drawing.Point(350, 15)
        lblLanguage.AutoSize = True
        ' 
        ' lblCode
        ' 
        lblCode.Text = "Code"
        lblCode.Location = New System.Drawing.Point(12, 60)
        lblCode.AutoSize = True
        ' 
        ' lblNotes
        ' 
        lblNotes.Text = "Notes"
        lblNotes.Location = New System.Drawing.Point(12, 465)
        lblNotes.AutoSize = True
        ' 
        ' txtTitle
        ' 
        txtTitle.Location = New System.Drawing.Point(95, 12)
        txtTitle.Size = New System.Drawing.Size(240, 23)
        ' 
        ' cboLanguage
        ' 
        cboLanguage.Location = New System.Drawing.Point(415, 12)
        cboLanguage.Size = New System.Drawing.Size(160, 23)
        cboLanguage.Items.AddRange(New Object() {"VB.NET", "C#", "JavaScript", "HTML", "CSS", "Python", "PowerShell", "Bash", "SQL", "XML", "JSON", "Other"})
        cboLanguage.DropDownStyle = ComboBoxStyle.DropDownList
        ' 
        ' txtCode
        ' 
        txtCode.Location = New System.Drawing.Point(12, 82)
        txtCode.Size = New System.Drawing.Size(563, 370)
        txtCode.Font = New System.Drawing.Font("Consolas", 10F)
        txtCode.BackColor = System.Drawing.Color.FromArgb(28, 30, 34)
        txtCode.ForeColor = System.Drawing.Color.Gainsboro
        txtCode.WordWrap = False
        ' 
        ' txtNotes
        ' 
        txtNotes.Location = New System.Drawing.Point(12, 487)
        txtNotes.Size = New System.Drawing.Size(563, 55)
        txtNotes.Multiline = True
        ' 
        ' btnOK
        ' 
        btnOK.Text = "Save Snippet"
        btnOK.Location = New System.Drawing.Point(400, 555)
        btnOK.Size = New System.Drawing.Size(85, 30)
        ' 
        ' btnCancel
        ' 
        btnCancel.Text = "Cancel"
        btnCancel.Location = New System.Drawing.Point(490, 555)
        btnCancel.Size = New System.Drawing.Size(85, 30)
        ' 
        ' SnippetForm
        ' 
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange(New Control() {lblTitle, lblLanguage, lblCode, lblNotes, txtTitle, cboLanguage, txtCode, txtNotes, btnOK, btnCancel})
        ClientSize = New System.Drawing.Size(590, 600)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Code Snippet"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents txtTitle As TextBox
    Friend WithEvents cboLanguage As ComboBox
    Friend WithEvents txtCode As RichTextBox
    Friend WithEvents txtNotes As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Private lblTitle As Label
    Private lblLanguage As Label
    Private lblCode As Label
    Private lblNotes As Label

End Class
