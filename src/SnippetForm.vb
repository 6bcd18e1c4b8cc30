''' <summary>
''' Dialog that creates a snippet for a project or edits one it is handed, and saves it through the
''' Database passed in. Both constructors wire the highlight timer first. The edit constructor then
''' fills the fields and highlights once the form is shown. Typing restarts a 150 ms timer, so
''' highlighting runs once after a pause instead of on every keystroke, while a language change
''' highlights at once. OK checks the title, copies the fields into the held record, saves it, and
''' closes with DialogResult.OK only if the save did not throw.
''' </summary>
Public Class SnippetForm

    Private ReadOnly _projectId As Integer
    Private ReadOnly _database As Database
    Private _snippet As SnippetRecord

    '========================== //
    '  C O N S T R U C T O R S  //
    '========================== //
    Public Sub New(projectId As Integer, database As Database)
        InitializeComponent()
        WireUpTimer()
        _projectId = projectId
        ' Saves go through the database the main window has open, in portable mode too.
        _database = database
        ' New snippets start from a blank record stamped with the project id; the edit constructor
        ' holds the record it was given instead.
        _snippet = New SnippetRecord()
        _snippet.ProjectId = projectId
        cboLanguage.Text = "VB.NET"
    End Sub

    Public Sub New(projectId As Integer, existing As SnippetRecord, database As Database)
        InitializeComponent()
        WireUpTimer()
        _projectId = projectId
        _database = database
        _snippet = existing
        txtTitle.Text = existing.Title
        cboLanguage.Text = existing.Language
        txtCode.Text = existing.Code
        txtNotes.Text = existing.Notes
        ' Highlight needs the editor's handle, which exists only once the form is shown.
        AddHandler Shown, Sub(s, e) SyntaxHighlighter.Highlight(txtCode, cboLanguage.Text)
    End Sub

    Private ReadOnly _highlightTimer As New Timer With {.Interval = 150}

    ''' <summary>
    ''' The timer is disposed when the form closes, so no tick can reach a closed form.
    ''' </summary>
    Private Sub WireUpTimer()
        AddHandler _highlightTimer.Tick, AddressOf HighlightTimer_Tick
        AddHandler Me.FormClosed, Sub(s, e)
                                      _highlightTimer.Dispose()
                                  End Sub
    End Sub

    Private Sub HighlightTimer_Tick(sender As Object, e As EventArgs)
        ' Stopping here makes each pause in typing produce exactly one highlight pass.
        _highlightTimer.Stop()
        SyntaxHighlighter.Highlight(txtCode, cboLanguage.Text)
    End Sub

    '========================== //
    '  H I G H L I G H T I N G  /
    '========================== //
    Private Sub cboLanguage_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboLanguage.SelectedIndexChanged
        SyntaxHighlighter.Highlight(txtCode, cboLanguage.Text)
    End Sub

    Private Sub txtCode_TextChanged(sender As Object, e As EventArgs) _
        Handles txtCode.TextChanged
        ' Filling txtCode in the edit constructor raises TextChanged before the handle exists;
        ' this guard skips arming the timer then, and the Shown handler does that first pass.
        If Not Me.IsHandleCreated Then Return
        ' Stop then Start restarts the interval: with keystrokes 100 ms apart the tick keeps
        ' moving back and fires 150 ms after the last key.
        _highlightTimer.Stop()
        _highlightTimer.Start()
    End Sub

    '========================== //
    '  O K                       //
    '========================== //
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If String.IsNullOrWhiteSpace(txtTitle.Text) Then
            MessageBox.Show("Enter a snippet title.", "Snippet", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtTitle.Focus()
            Return
        End If

        _snippet.Title = txtTitle.Text.Trim()
        _snippet.Language = cboLanguage.Text
        _snippet.Code = txtCode.Text
        _snippet.Notes = txtNotes.Text
        _snippet.UpdatedAt = DateTime.Now

        Try
            _database.SaveSnippet(_snippet)
        Catch ex As Exception
            ' The record already holds the new values, but the dialog stays open so the user can
            ' retry or cancel.
            MessageBox.Show("The snippet could not be saved:" & Environment.NewLine & ex.Message,
                            "Snippet", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        DialogResult = DialogResult.OK
        Close()
    End Sub

    '========================== //
    '  C A N C E L              //
    '========================== //
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
