' Dialog for adding or editing a project note, which works on its own ProjectNoteRecord copy
' rather than the caller's object. Each constructor builds that copy and LoadNote pushes its text
' and date into the controls. OK writes the trimmed text and picked date back into the copy,
' exposed as SavedNote, but only when the text is not blank; Cancel leaves the copy as loaded.
Imports System.Windows.Forms

Public Class ProjectNoteForm

    Private ReadOnly _note As ProjectNoteRecord
    Public ReadOnly Property SavedNote As ProjectNoteRecord
        Get
            Return _note
        End Get
    End Property

    ' Constructor for ADD mode
    Public Sub New(projectId As Integer)
        InitializeComponent()
        ' A new note starts with the current date and time and no text.
        _note = New ProjectNoteRecord() With {.ProjectId = projectId, .NoteDate = DateTime.Now}
        LoadNote()
    End Sub

    ' Constructor for EDIT mode
    Public Sub New(projectId As Integer, existingNote As ProjectNoteRecord)
        InitializeComponent()
        ' Copying the fields keeps the caller's record unchanged if the dialog is cancelled;
        ' ProjectId comes from the parameter, not from existingNote.
        _note = New ProjectNoteRecord() With {
            .Id = existingNote.Id,
            .ProjectId = projectId,
            .NoteText = existingNote.NoteText,
            .NoteDate = existingNote.NoteDate
        }
        LoadNote()
    End Sub

    Private Sub LoadNote()
        txtNote.Text = _note.NoteText
        dtpNoteDate.Value = _note.NoteDate
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim text As String = txtNote.Text.Trim()
        ' Whitespace-only input is rejected and the dialog stays open with focus back on the note
        ' box.
        If String.IsNullOrWhiteSpace(text) Then
            MessageBox.Show("Enter a note before saving.", "Project Note", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNote.Focus()
            Return
        End If

        _note.NoteText = text
        _note.NoteDate = dtpNoteDate.Value
        ' Setting DialogResult is what makes ShowDialog report OK to the caller.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
