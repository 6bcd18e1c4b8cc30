''' <summary>
''' Dialog that fills a new ProjectRecord or edits the one passed in, and exposes it through
''' CreatedProject. The edit constructor copies the record into the controls. The OK handler checks
''' the name, writes every control back into CreatedProject, stamps timestamps and closes with OK.
''' Cancel closes without writing, so the caller reads DialogResult to know whether the record
''' changed.
''' </summary>
Public Class ProjectEditForm

    ' ===== Fields =====

    Public CreatedProject As ProjectRecord

    ''' <summary>
    ''' True only when built by the edit constructor; btnOK uses it to keep an existing CreatedAt.
    ''' </summary>
    Private _editing As Boolean

    ' ===== Constructors =====

    ' Add a new project
    Public Sub New()
        InitializeComponent()
        Me.CreatedProject = New ProjectRecord
        Me._editing = False
        Me.dtpStarted.Value = DateTime.Today
    End Sub

    ' Edit an existing project
    Public Sub New(existing As ProjectRecord)
        InitializeComponent()
        Me.CreatedProject = existing
        Me._editing = True
        LoadProject()
    End Sub

    ' ===== Methods =====

    ' Populate controls from the record when editing
    Private Sub LoadProject()
        txtName.Text = CreatedProject.Name
        cboType.Text = CreatedProject.ProjectType
        txtVersion.Text = CreatedProject.Version
        cboStatus.Text = CreatedProject.Status
        dtpStarted.Value = CreatedProject.DateStarted
        ' A DateTimePicker can't hold no value, so the checkbox records whether a completion date
        ' exists, and the picker is set only when one does.
        chkCompleted.Checked = CreatedProject.DateCompleted.HasValue
        If CreatedProject.DateCompleted.HasValue Then
            dtpCompleted.Value = CreatedProject.DateCompleted.Value
        End If
        txtWebsite.Text = CreatedProject.Website
        txtRepository.Text = CreatedProject.Repository
        txtLocalPath.Text = CreatedProject.LocalPath
        txtTags.Text = CreatedProject.Tags
        txtDescription.Text = CreatedProject.Description
        txtNotes.Text = CreatedProject.Notes
    End Sub

    ' ===== Event handlers =====

    Private Sub chkCompleted_CheckedChanged(sender As Object, e As EventArgs) Handles chkCompleted.CheckedChanged
        ' btnOK ignores the picker's value while unchecked.
        dtpCompleted.Enabled = chkCompleted.Checked
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using dlg As New FolderBrowserDialog
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txtLocalPath.Text = dlg.SelectedPath
            End If
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' A blank or whitespace-only name stops the save before any field of the record is
        ' touched.
        If String.IsNullOrWhiteSpace(txtName.Text) Then
            MessageBox.Show("Please enter a project name.", "Project",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtName.Focus()
            Exit Sub
        End If

        CreatedProject.Name = txtName.Text.Trim
        CreatedProject.ProjectType = cboType.Text
        CreatedProject.Version = txtVersion.Text.Trim
        CreatedProject.Status = cboStatus.Text
        ' Date drops the time of day, so 14:30 on a day is stored as midnight of that day.
        CreatedProject.DateStarted = dtpStarted.Value.Date
        If chkCompleted.Checked Then
            CreatedProject.DateCompleted = dtpCompleted.Value.Date
        Else
            ' Unticking the box on an edit removes any earlier completion date.
            CreatedProject.DateCompleted = Nothing
        End If
        CreatedProject.Website = txtWebsite.Text.Trim
        CreatedProject.Repository = txtRepository.Text.Trim
        CreatedProject.LocalPath = txtLocalPath.Text.Trim
        CreatedProject.Tags = txtTags.Text.Trim
        ' Description and Notes are stored untrimmed, unlike the single-line fields.
        CreatedProject.Description = txtDescription.Text
        CreatedProject.Notes = txtNotes.Text
        If Not Me._editing Then CreatedProject.CreatedAt = DateTime.Now
        CreatedProject.UpdatedAt = DateTime.Now
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
