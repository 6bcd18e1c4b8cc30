' Main window of a project catalogue. On load it chooses a data directory, opens the database
' there, and fills a project list whose selection drives the details, snippet, screenshot and note
' panes. The four selection fields hold the current records. The three list handlers reload
' records by the Id kept in each item's Tag. The Load* methods rebuild a pane and reset the
' selections below it, and UpdateUiState then sets which buttons are enabled. Screenshots live as
' files under Projects\<id>\Screenshots, with only relative paths in the database. Backup, restore
' and the portable copy all work on the whole data directory.
Imports System.IO
Imports System.IO.Compression

Partial Public Class MainForm
    ''' <summary>
    ''' Every read and write goes through this instance. Restore replaces it with a new one opened
    ''' on the extracted files.
    ''' </summary>
    Private _database As Database
    ''' <summary>
    ''' Set once in MainForm_Load and never changed. The database, the Projects tree and backups are
    ''' all rooted here.
    ''' </summary>
    Private _dataDirectory As String
    ''' <summary>
    ''' Nothing means no project is shown. Handlers that need a project return early in that case,
    ''' and UpdateUiState disables their buttons.
    ''' </summary>
    Private _selectedProject As ProjectRecord
    Private _selectedSnippet As SnippetRecord
    ''' <summary>
    ''' Holds the record taken from the clicked picture's Tag, not an Id. LoadScreenshots clears it
    ''' whenever the thumbnails are rebuilt.
    ''' </summary>
    Private _selectedScreenshot As ScreenshotRecord
    ''' <summary>
    ''' Cleared by LoadProjectNotes and set only by the notes list handler. Edit and delete act on
    ''' it.
    ''' </summary>
    Private _selectedProjectNote As ProjectNoteRecord

    ''' <summary>
    ''' Docking to fill the cell with AutoEllipsis makes long captions end in an ellipsis instead of
    ''' wrapping. The 8-pixel right margin spaces them from their value.
    ''' </summary>
    Private Sub ConfigureCaption(ByVal label As Label, ByVal text As String)
        label.AutoEllipsis = True
        label.Dock = DockStyle.Fill
        label.Font = New Font("Segoe UI Semibold", 8.5F, FontStyle.Bold)
        label.ForeColor = Color.FromArgb(90, 95, 105)
        label.Text = text
        label.TextAlign = ContentAlignment.MiddleLeft
        label.Margin = New Padding(0, 0, 8, 0)
    End Sub

    ''' <summary>
    ''' Starts with the same dash placeholder that ShowProject puts back when no project is
    ''' selected.
    ''' </summary>
    Private Sub ConfigureValueLabel(ByVal label As Label)
        label.AutoEllipsis = True
        label.Dock = DockStyle.Fill
        label.Font = New Font("Segoe UI", 9.5F, FontStyle.Regular)
        label.ForeColor = Color.FromArgb(35, 38, 42)
        label.Text = "—"
        label.TextAlign = ContentAlignment.MiddleLeft
        label.Margin = New Padding(0, 0, 12, 0)
    End Sub

    ''' <summary>
    ''' Height is fixed at 32 pixels, so buttons in a row line up; only the width varies per caller.
    ''' </summary>
    Private Sub ConfigureActionButton(ByVal button As Button, ByVal text As String, ByVal width As Integer)
        button.Text = text
        button.Font = New Font("Segoe UI", 9.0F)
        button.Size = New Size(width, 32)
        button.Margin = New Padding(0, 0, 8, 0)
        button.UseVisualStyleBackColor = True
    End Sub

    ''' <summary>
    ''' Each project's files go in a subfolder of this, named by the project Id (see ProjectFolder).
    ''' </summary>
    Private Function GetProjectsRoot() As String
        Return Path.Combine(_dataDirectory, "Projects")
    End Function

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim appDirectory As String = AppContext.BaseDirectory
        ' Only the existence of the marker matters, not its contents. btnPortable_Click writes
        ' this file, so a portable copy starts with its Data folder beside the executable.
        Dim portableMarker As String = Path.Combine(appDirectory, "Portable.txt")

        If File.Exists(portableMarker) Then
            _dataDirectory = Path.Combine(appDirectory, "Data")
        Else
            _dataDirectory = Path.Combine(
        Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
        "Legion Projects Manager")
        End If

        ' Both folders must exist before the Database is constructed and before any screenshot is
        ' copied. CreateDirectory does nothing when a folder already exists.
        Directory.CreateDirectory(_dataDirectory)
        Directory.CreateDirectory(GetProjectsRoot())

        _database = New Database(_dataDirectory)

        ' Splitter sizes are set before any data is loaded into the panes.
        ConfigureSplitters()
        LoadProjects()
        UpdateUiState()
    End Sub

    Private Sub ConfigureSplitters()
        ' Each block sets the minimum sizes, then puts the splitter at a preferred distance
        ' clamped so the second panel keeps its minimum. The Width > 0 test skips a control that
        ' has no size yet. For example, width 1200 with a 4-pixel splitter gives maxLeft 1200 -
        ' 700 - 4 = 496, so the distance becomes 410. At width 1000, maxLeft is 296, below 360,
        ' and the distance is left alone.
        If splitMain.Width > 0 Then
            splitMain.Panel1MinSize = 360
            splitMain.Panel2MinSize = 700
            Dim leftMin As Integer = splitMain.Panel1MinSize
            Dim maxLeft As Integer = splitMain.Width - splitMain.Panel2MinSize - splitMain.SplitterWidth
            If maxLeft >= leftMin Then splitMain.SplitterDistance = Math.Min(410, maxLeft)
        End If
        ' Same rule vertically. Height 800 with a 4-pixel splitter gives 800 - 300 - 4 = 496, so
        ' the distance is 390.
        If splitRight.Height > 0 Then
            splitRight.Panel1MinSize = 350
            splitRight.Panel2MinSize = 300
            Dim topMin As Integer = splitRight.Panel1MinSize
            Dim maxTop As Integer = splitRight.Height - splitRight.Panel2MinSize - splitRight.SplitterWidth
            If maxTop >= topMin Then splitRight.SplitterDistance = Math.Min(390, maxTop)
        End If
        ' Width 1100 with a 4-pixel splitter gives 1100 - 300 - 4 = 796, so the snippet panel gets
        ' 650.
        If splitBottom.Width > 0 Then
            splitBottom.Panel1MinSize = 380
            splitBottom.Panel2MinSize = 300
            Dim snippetMin As Integer = splitBottom.Panel1MinSize
            Dim maxSnippetWidth As Integer = splitBottom.Width - splitBottom.Panel2MinSize - splitBottom.SplitterWidth
            If maxSnippetWidth >= snippetMin Then splitBottom.SplitterDistance = Math.Min(650, maxSnippetWidth)
        End If
    End Sub

    Private Sub LoadProjects()
        ' Clearing the selection first raises SelectedIndexChanged, which Items.Clear does not do
        ' under Mono, so a project that was selected is no longer shown.
        lstProjects.SelectedItems.Clear()
        lstProjects.Items.Clear()
        ' Surrounding spaces are trimmed, so " " searches the same as an empty box. How the text
        ' filters is decided inside GetProjects.
        Dim search As String = txtSearch.Text.Trim()
        For Each project As ProjectRecord In _database.GetProjects(search)
            Dim item As New ListViewItem(project.Name)
            item.SubItems.Add(project.ProjectType)
            item.SubItems.Add(project.Version)
            item.SubItems.Add(project.Status)
            ' Formatted with the current culture's short date pattern.
            item.SubItems.Add(project.DateStarted.ToShortDateString())
            ' Only the Id is stored. SelectProjectById and the selection handler both read it back
            ' with CInt.
            item.Tag = project.Id
            lstProjects.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' List items hold only the project Id, so the full record is reloaded from the database on
    ''' each selection. With no selection the details, snippets, screenshots and notes are cleared.
    ''' UpdateUiState runs last because the list loaders clear the snippet, screenshot and note
    ''' selections.
    ''' </summary>
    Private Sub lstProjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProjects.SelectedIndexChanged
        If lstProjects.SelectedItems.Count = 0 Then
            _selectedProject = Nothing
        Else
            Dim id As Integer = CInt(lstProjects.SelectedItems(0).Tag)
            _selectedProject = _database.GetProject(id)
        End If
        ShowProject()
        LoadSnippets()
        LoadScreenshots()
        LoadProjectNotes()
        UpdateUiState()
    End Sub

    Private Sub ShowProject()
        If _selectedProject Is Nothing Then
            ' The details go back to the text they have before any project is shown.
            lblProjectTitle.Text = "No project selected"
            ' Every value label in the details pane is reset to the dash placeholder.
            For Each valueLabel As Label In {lblProjectType, lblVersion, lblStatus, lblStarted, lblWebsite, lblRepository, lblLocalPath, lblTags}
                valueLabel.Text = "—"
            Next
            txtDescription.Text = ""
            txtNotes.Text = ""
            Return
        End If
        lblProjectTitle.Text = _selectedProject.Name
        lblProjectType.Text = _selectedProject.ProjectType
        ' The "Version " prefix is added only when a project is shown, so the empty state stays a
        ' bare dash.
        lblVersion.Text = "Version " & _selectedProject.Version
        lblStatus.Text = _selectedProject.Status
        lblStarted.Text = _selectedProject.DateStarted.ToShortDateString()
        lblWebsite.Text = _selectedProject.Website
        lblRepository.Text = _selectedProject.Repository
        lblLocalPath.Text = _selectedProject.LocalPath
        lblTags.Text = _selectedProject.Tags
        txtDescription.Text = _selectedProject.Description
        txtNotes.Text = _selectedProject.Notes
    End Sub

    Private Sub LoadSnippets()
        ' As in LoadProjects, this raises SelectedIndexChanged, which forgets the selected snippet
        ' and empties its view.
        lstSnippets.SelectedItems.Clear()
        lstSnippets.Items.Clear()
        ' With no project the list stays empty. The selection clear above has already reset the
        ' snippet view through its handler.
        If _selectedProject Is Nothing Then Return
        For Each snippet As SnippetRecord In _database.GetSnippets(_selectedProject.Id)
            Dim item As New ListViewItem(snippet.Title)
            item.SubItems.Add(snippet.Language)
            item.Tag = snippet.Id
            lstSnippets.Items.Add(item)
        Next
        ' Resets the view again after filling. This covers the case where nothing was selected, so
        ' no SelectedIndexChanged event fired.
        txtSnippet.Text = ""
        lblSnippetName.Text = "No snippet selected"
    End Sub

    Private Sub LoadScreenshots()
        ' Layout is suspended while thumbnails are removed and added. The Finally block resumes it
        ' even on the early Return for no project or when an image fails to load.
        flowScreenshots.SuspendLayout()
        Try
            ' Removes from index 0 until the panel is empty. Each thumbnail's bitmap is disposed
            ' along with its control, because each one holds its own copy made below.
            While flowScreenshots.Controls.Count > 0
                Dim old As Control = flowScreenshots.Controls(0)
                flowScreenshots.Controls.RemoveAt(0)
                Dim oldPicture As PictureBox = TryCast(old, PictureBox)
                If oldPicture IsNot Nothing AndAlso oldPicture.Image IsNot Nothing Then oldPicture.Image.Dispose()
                old.Dispose()
            End While
            ' The old selection pointed at a thumbnail that no longer exists.
            _selectedScreenshot = Nothing
            If _selectedProject Is Nothing Then Return
            For Each shot As ScreenshotRecord In _database.GetScreenshots(_selectedProject.Id)
                Dim imagePath As String = Path.Combine(ProjectFolder(_selectedProject.Id), shot.RelativePath)
                ' Records whose file is missing are skipped without a message. The database record
                ' is kept.
                If Not File.Exists(imagePath) Then Continue For
                Dim picture As New PictureBox()
                picture.Width = 190
                picture.Height = 145
                picture.Margin = New Padding(8)
                picture.Padding = New Padding(4)
                picture.SizeMode = PictureBoxSizeMode.Zoom
                picture.BorderStyle = BorderStyle.FixedSingle
                picture.BackColor = Color.FromArgb(245, 246, 248)
                ' The whole record is kept so Screenshot_Click can use it without a database
                ' lookup.
                picture.Tag = shot
                picture.Cursor = Cursors.Hand
                picture.AccessibleName = shot.FileName
                ' Image.FromFile keeps the file locked until the image is disposed. Copying into a
                ' new Bitmap and disposing the original lets btnRemoveScreenshot_Click delete the
                ' file while its thumbnail is shown.
                Using loadedImage As Image = Image.FromFile(imagePath)
                    picture.Image = New Bitmap(loadedImage)
                End Using
                AddHandler picture.Click, AddressOf Screenshot_Click
                flowScreenshots.Controls.Add(picture)
            Next
        Finally
            flowScreenshots.ResumeLayout(True)
        End Try
        ' The screenshot buttons follow the cleared selection, so they end up disabled.
        UpdateScreenshotButtons()
    End Sub

    Private Sub Screenshot_Click(sender As Object, e As EventArgs)
        Dim clicked As PictureBox = TryCast(sender, PictureBox)
        If clicked Is Nothing Then Return
        ' A Tag that is not a ScreenshotRecord leaves the selection Nothing. The code below then
        ' only updates the highlight and buttons.
        _selectedScreenshot = TryCast(clicked.Tag, ScreenshotRecord)
        For Each control As Control In flowScreenshots.Controls
            Dim picture As PictureBox = TryCast(control, PictureBox)
            If picture Is Nothing Then Continue For
            ' The selected thumbnail gets a tinted background and 3-pixel padding instead of 4, so
            ' its image draws slightly larger.
            If picture Is clicked Then
                picture.BackColor = Color.FromArgb(225, 235, 250)
                picture.Padding = New Padding(3)
            Else
                picture.BackColor = Color.FromArgb(245, 246, 248)
                picture.Padding = New Padding(4)
            End If
        Next
        ' Buttons are updated before the modal viewer opens, so they are already right when it
        ' closes.
        UpdateScreenshotButtons()
        If _selectedScreenshot Is Nothing OrElse _selectedProject Is Nothing Then Return
        Dim fullPath As String = Path.Combine(ProjectFolder(_selectedProject.Id), _selectedScreenshot.RelativePath)
        ' A single click both selects a thumbnail and opens it in the modal viewer.
        ShowScreenshotViewer(fullPath, _selectedScreenshot.FileName)
    End Sub

    Private Sub UpdateScreenshotButtons()
        Dim hasSelection As Boolean = _selectedScreenshot IsNot Nothing
        btnOpenScreenshot.Enabled = hasSelection
        btnRemoveScreenshot.Enabled = hasSelection
    End Sub

    ''' <summary>
    ''' Only builds the path; the folder is created when the first screenshot is added.
    ''' </summary>
    Private Function ProjectFolder(ByVal id As Integer) As String
        Return Path.Combine(GetProjectsRoot(), id.ToString())
    End Function

    Private Sub UpdateUiState()
        Dim hasProject As Boolean = _selectedProject IsNot Nothing
        btnEdit.Enabled = hasProject
        btnDelete.Enabled = hasProject
        btnAddSnippet.Enabled = hasProject
        btnAddScreenshot.Enabled = hasProject
        ' Screenshot and note buttons also depend on their own selections, so they are set by
        ' their own methods.
        UpdateScreenshotButtons()
        UpdateProjectNoteButtons()
        btnPortable.Enabled = hasProject
        mnuProjectEdit.Enabled = hasProject
        mnuProjectDelete.Enabled = hasProject
        mnuAddScreenshot.Enabled = hasProject
    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item share this handler.
    ''' </summary>
    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click, mnuProjectNew.Click
        Using form As New ProjectEditForm()
            If form.ShowDialog(Me) = DialogResult.OK Then
                Try
                    ' On a save error a message is shown and the method returns before reloading,
                    ' so the list stays as it was.
                    _database.SaveProject(form.CreatedProject)
                Catch ex As Exception
                    MessageBox.Show("The project could not be saved:" & Environment.NewLine & ex.Message,
                            "Project", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
                LoadProjects()
                ' LoadProjects cleared the selection. Selecting the saved project again raises
                ' SelectedIndexChanged, which reloads its details and child lists.
                SelectProjectById(form.CreatedProject.Id)
            End If
        End Using
    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click, mnuProjectEdit.Click
        If _selectedProject Is Nothing Then Return

        ' The dialog is opened on the current record. The saved result is read from
        ' CreatedProject, just as for a new project.
        Using form As New ProjectEditForm(_selectedProject)
            If form.ShowDialog(Me) = DialogResult.OK Then
                Try
                    _database.SaveProject(form.CreatedProject)
                Catch ex As Exception
                    MessageBox.Show(
                "The project could not be saved:" & Environment.NewLine & ex.Message,
                "Project", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try

                LoadProjects()
                SelectProjectById(form.CreatedProject.Id)
            End If
        End Using
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click, mnuProjectDelete.Click
        If _selectedProject Is Nothing Then Return
        Dim answer As DialogResult = MessageBox.Show(
            "Delete '" & _selectedProject.Name & "' and all of its snippets and screenshots?",
            "Delete Project", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If answer <> DialogResult.Yes Then Return
        ' The folder path depends only on the Id, so it is taken before the record is deleted.
        Dim folder As String = ProjectFolder(_selectedProject.Id)
        _database.DeleteProject(_selectedProject.Id)
        ' Removes the project folder and everything in it, screenshots included, after the
        ' database record is gone.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        ' Cleared before reloading so UpdateUiState sees no project even when no selection event
        ' fires.
        _selectedProject = Nothing
        LoadProjects()
        UpdateUiState()
    End Sub

    Private Sub SelectProjectById(ByVal id As Integer)
        ' If the Id is not in the list, for example because the search box filters it out, nothing
        ' is selected.
        For Each item As ListViewItem In lstProjects.Items
            If CInt(item.Tag) = id Then
                item.Selected = True
                item.Focused = True
                item.EnsureVisible()
                Exit For
            End If
        Next
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' Each keystroke queries the database again and clears the project selection.
        LoadProjects()
    End Sub

    Private Sub btnAddSnippet_Click(sender As Object, e As EventArgs) Handles btnAddSnippet.Click
        If _selectedProject Is Nothing Then Return
        ' SnippetForm receives the database and saves by itself. This form only reloads the list
        ' when the dialog returns OK.
        Using form As New SnippetForm(_selectedProject.Id, _database)
            If form.ShowDialog(Me) = DialogResult.OK Then LoadSnippets()
        End Using
    End Sub

    Private Sub btnEditSnippet_Click(sender As Object, e As EventArgs) Handles btnEditSnippet.Click
        If _selectedSnippet Is Nothing OrElse _selectedProject Is Nothing Then Return
        Using form As New SnippetForm(_selectedProject.Id, _selectedSnippet, _database)
            If form.ShowDialog(Me) = DialogResult.OK Then LoadSnippets()
        End Using
    End Sub

    Private Sub btnDeleteSnippet_Click(sender As Object, e As EventArgs) Handles btnDeleteSnippet.Click
        If _selectedSnippet Is Nothing Then Return
        Dim answer As DialogResult = MessageBox.Show("Delete this snippet?", "Delete Snippet",
                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If answer = DialogResult.Yes Then
            ' Only the record is deleted; snippets have no files on disk.
            _database.DeleteSnippet(_selectedSnippet.Id)
            _selectedSnippet = Nothing
            LoadSnippets()
        End If
    End Sub

    Private Sub lstSnippets_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSnippets.SelectedIndexChanged
        If lstSnippets.SelectedItems.Count = 0 OrElse _selectedProject Is Nothing Then
            _selectedSnippet = Nothing
            lblSnippetName.Text = "No snippet selected"
            txtSnippet.Text = ""
            Return
        End If

        Dim id As Integer = CInt(lstSnippets.SelectedItems(0).Tag)
        ' All of the project's snippets are fetched and searched by Id. If the Id is no longer
        ' found, the label and text keep their previous contents.
        _selectedSnippet = _database.GetSnippets(_selectedProject.Id).Find(Function(x) x.Id = id)
        If _selectedSnippet IsNot Nothing Then
            lblSnippetName.Text = _selectedSnippet.Title & "  [" & _selectedSnippet.Language & "]"
            txtSnippet.Text = _selectedSnippet.Code
            ' Highlighting runs after the text is set, because it acts on the text box contents.
            SyntaxHighlighter.Highlight(txtSnippet, _selectedSnippet.Language)
        End If
    End Sub

    Private Sub LoadProjectNotes()
        ' Unlike the other loaders, the selection is not cleared through the list first. The field
        ' is reset directly on the next line instead.
        lstProjectNotes.Items.Clear()
        _selectedProjectNote = Nothing

        If _selectedProject Is Nothing Then
            UpdateProjectNoteButtons()
            Return
        End If

        For Each note As ProjectNoteRecord In _database.GetProjectNotes(_selectedProject.Id)
            ' A fixed culture-independent format, so dates look the same on every machine.
            Dim item As New ListViewItem(note.NoteDate.ToString("yyyy-MM-dd HH:mm"))
            ' Only Environment.NewLine sequences are flattened, so a multi-line note fits in one
            ' row.
            item.SubItems.Add(note.NoteText.Replace(Environment.NewLine, " "))
            item.Tag = note.Id
            lstProjectNotes.Items.Add(item)
        Next

        UpdateProjectNoteButtons()
    End Sub

    Private Sub lstProjectNotes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProjectNotes.SelectedIndexChanged
        If lstProjectNotes.SelectedItems.Count = 0 OrElse _selectedProject Is Nothing Then
            _selectedProjectNote = Nothing
            UpdateProjectNoteButtons()
            Return
        End If

        Dim id As Integer = CInt(lstProjectNotes.SelectedItems(0).Tag)
        ' Same lookup as for snippets: fetch the project's notes and find the one whose Id is in
        ' the Tag.
        _selectedProjectNote = _database.GetProjectNotes(_selectedProject.Id).Find(Function(x) x.Id = id)
        UpdateProjectNoteButtons()
    End Sub

    Private Sub lstProjectNotes_DoubleClick(sender As Object, e As EventArgs) Handles lstProjectNotes.DoubleClick
        ' Double-click behaves like the Edit button, including its guard when nothing is selected.
        EditSelectedProjectNote()
    End Sub

    Private Sub btnAddProjectNote_Click(sender As Object, e As EventArgs) Handles btnAddProjectNote.Click, mnuAddProjectNote.Click
        If _selectedProject Is Nothing Then Return
        Using form As New ProjectNoteForm(_selectedProject.Id)
            If form.ShowDialog(Me) = DialogResult.OK Then
                ' Unlike SnippetForm, the note dialog only builds SavedNote; this form writes it
                ' to the database.
                _database.SaveProjectNote(form.SavedNote)
                LoadProjectNotes()
            End If
        End Using
    End Sub

    Private Sub btnEditProjectNote_Click(sender As Object, e As EventArgs) Handles btnEditProjectNote.Click
        EditSelectedProjectNote()
    End Sub

    Private Sub EditSelectedProjectNote()
        If _selectedProject Is Nothing OrElse _selectedProjectNote Is Nothing Then Return
        Using form As New ProjectNoteForm(_selectedProject.Id, _selectedProjectNote)
            If form.ShowDialog(Me) = DialogResult.OK Then
                _database.SaveProjectNote(form.SavedNote)
                LoadProjectNotes()
            End If
        End Using
    End Sub

    Private Sub btnDeleteProjectNote_Click(sender As Object, e As EventArgs) Handles btnDeleteProjectNote.Click
        If _selectedProjectNote Is Nothing Then Return
        Dim answer As DialogResult = MessageBox.Show("Delete this project note?", "Delete Project Note",
                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If answer <> DialogResult.Yes Then Return

        _database.DeleteProjectNote(_selectedProjectNote.Id)
        _selectedProjectNote = Nothing
        LoadProjectNotes()
    End Sub

    Private Sub UpdateProjectNoteButtons()
        Dim hasProject As Boolean = _selectedProject IsNot Nothing
        ' Edit and delete need both a project and a note, while Add needs only a project.
        Dim hasNote As Boolean = hasProject AndAlso _selectedProjectNote IsNot Nothing
        btnAddProjectNote.Enabled = hasProject
        btnEditProjectNote.Enabled = hasNote
        btnDeleteProjectNote.Enabled = hasNote
        mnuAddProjectNote.Enabled = hasProject
    End Sub

    Private Sub btnAddScreenshot_Click(sender As Object, e As EventArgs) Handles btnAddScreenshot.Click, mnuAddScreenshot.Click
        If _selectedProject Is Nothing Then Return

        Using dialog As New OpenFileDialog()
            dialog.Filter = "Images|*.png;*.jpg;*.jpeg;*.bmp;*.gif"
            ' Several images can be added in one pass; each becomes its own record.
            dialog.Multiselect = True

            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

            Dim folder As String = ProjectFolder(_selectedProject.Id)
            Dim screenshotsFolder As String = Path.Combine(folder, "Screenshots")
            ' The Screenshots subfolder is created on first use.
            Directory.CreateDirectory(screenshotsFolder)

            For Each sourceFile As String In dialog.FileNames
                Dim fileName As String = Path.GetFileName(sourceFile)
                Dim destination As String = Path.Combine(screenshotsFolder, fileName)

                If File.Exists(destination) Then
                    Dim baseName As String = Path.GetFileNameWithoutExtension(fileName)
                    Dim extension As String = Path.GetExtension(fileName)
                    Dim index As Integer = 2

                    ' Adds a counter until the name is free. If shot.png and "shot (2).png" both
                    ' exist, the copy is named "shot (3).png".
                    While File.Exists(destination)
                        fileName = baseName & " (" & index.ToString() & ")" & extension
                        destination = Path.Combine(screenshotsFolder, fileName)
                        index += 1
                    End While
                End If

                ' Overwrite is off, so a name taken between the check and the copy throws instead
                ' of replacing the existing file.
                File.Copy(sourceFile, destination, False)

                Dim record As New ScreenshotRecord()
                record.ProjectId = _selectedProject.Id
                record.FileName = fileName
                ' Only a path relative to the project folder is stored. The absolute location is
                ' rebuilt each time from the data directory and the Id.
                record.RelativePath = Path.Combine("Screenshots", fileName)
                record.Caption = ""
                _database.AddScreenshot(record)
            Next

            ' The thumbnails are rebuilt once, after all selected files are added.
            LoadScreenshots()
        End Using
    End Sub

    Private Sub btnOpenScreenshot_Click(sender As Object, e As EventArgs) Handles btnOpenScreenshot.Click
        If _selectedProject Is Nothing OrElse _selectedScreenshot Is Nothing Then Return

        Dim fullPath As String = Path.Combine(ProjectFolder(_selectedProject.Id), _selectedScreenshot.RelativePath)
        If Not File.Exists(fullPath) Then
            MessageBox.Show("The screenshot file could not be found." & Environment.NewLine & fullPath,
                            "Open Screenshot", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Rebuilding the thumbnails drops the missing file from view and clears the selection.
            ' The record itself stays in the database.
            LoadScreenshots()
            Return
        End If

        ShowScreenshotViewer(fullPath, _selectedScreenshot.FileName)
    End Sub

    Private Sub btnRemoveScreenshot_Click(sender As Object, e As EventArgs) Handles btnRemoveScreenshot.Click
        If _selectedProject Is Nothing OrElse _selectedScreenshot Is Nothing Then Return

        ' Kept in a local variable because the field is cleared before the method ends.
        Dim screenshot As ScreenshotRecord = _selectedScreenshot
        Dim fullPath As String = Path.Combine(ProjectFolder(_selectedProject.Id), screenshot.RelativePath)
        Dim answer As DialogResult = MessageBox.Show(
            "Remove the selected screenshot from this project?",
            "Remove Screenshot", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If answer <> DialogResult.Yes Then Return

        Try
            ' The record is deleted before the file. Any error from either step is shown in the
            ' message box below.
            _database.DeleteScreenshot(screenshot.Id)
            If File.Exists(fullPath) Then File.Delete(fullPath)
            _selectedScreenshot = Nothing
            LoadScreenshots()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Remove Screenshot", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The parameter named path hides the Path class inside this method, which does not use it. Any
    ''' error while creating or showing the viewer is reported in a message box.
    ''' </summary>
    Private Sub ShowScreenshotViewer(ByVal path As String, ByVal displayName As String)
        Try
            Using viewer As New ScreenshotViewerForm(path, displayName)
                viewer.ShowDialog(Me)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Screenshot Viewer", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBackup_Click(sender As Object, e As EventArgs) Handles btnBackup.Click, mnuBackup.Click
        Using dialog As New SaveFileDialog()
            dialog.Filter = "Legion Backup (*.legionbackup)|*.legionbackup"
            ' The suggested name carries the current date in yyyy-MM-dd form.
            dialog.FileName = "Legion Backup " & DateTime.Now.ToString("yyyy-MM-dd") & ".legionbackup"
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            Try
                ' With includeBaseDirectory False, archive entries are relative to the data
                ' directory. That matches how restore extracts them straight into it.
                ZipFile.CreateFromDirectory(_dataDirectory, dialog.FileName, CompressionLevel.Optimal, False)
                MessageBox.Show("Backup created successfully.", "Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Backup Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click, mnuRestore.Click
        Using dialog As New OpenFileDialog()
            dialog.Filter = "Legion Backup (*.legionbackup;*.zip)|*.legionbackup;*.zip"
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            Dim answer As DialogResult = MessageBox.Show(
                "Restoring will replace the current Legion database and project files. Continue?",
                "Restore", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If answer <> DialogResult.Yes Then Return

            Try
                ' Every file except Legion.db is deleted, along with every subfolder, including
                ' Projects.
                For Each existingFile As String In Directory.GetFiles(_dataDirectory)
                    If Not Path.GetFileName(existingFile).Equals("Legion.db", StringComparison.OrdinalIgnoreCase) Then File.Delete(existingFile)
                Next
                For Each existingFolder As String In Directory.GetDirectories(_dataDirectory)
                    Directory.Delete(existingFolder, True)
                Next
                ' Legion.db is still present, so it is removed first when the archive holds one.
                ' Without that, extracting an archive containing that file would fail here.
                Using archive As ZipArchive = ZipFile.OpenRead(dialog.FileName)
                    If archive.GetEntry("Legion.db") IsNot Nothing Then File.Delete(Path.Combine(_dataDirectory, "Legion.db"))
                End Using
                ' ExtractToDirectory throws when a target file already exists, which is why the
                ' directory is emptied first.
                ZipFile.ExtractToDirectory(dialog.FileName, _dataDirectory)
                ' The previous Database instance is replaced by one opened on the restored files.
                _database = New Database(_dataDirectory)
                _selectedProject = Nothing
                LoadProjects()
                UpdateUiState()
                MessageBox.Show("Restore completed. Please restart Legion if Windows has a file locked.",
                                "Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Restore Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    Private Sub btnPortable_Click(sender As Object, e As EventArgs) Handles btnPortable.Click, mnuPortable.Click
        ' The button is enabled only with a project selected (see UpdateUiState), yet the copy
        ' takes the whole database and the full Projects tree.
        If _selectedProject Is Nothing Then Return

        Using dialog As New FolderBrowserDialog()
            dialog.Description = "Choose the USB folder where the portable Legion copy will be created."
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

            Try
                Dim portableFolder As String = Path.Combine(dialog.SelectedPath, "Legion Projects Manager")

                ' An existing copy is removed completely, but only after the user agrees.
                If Directory.Exists(portableFolder) Then
                    Dim replyPortable As DialogResult = MessageBox.Show(
                        "The portable folder already exists. Replace it?",
                        "Portable Copy", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If replyPortable <> DialogResult.Yes Then Return
                    Directory.Delete(portableFolder, True)
                End If

                Directory.CreateDirectory(portableFolder)

                ' Copies everything beside the executable except any Data folder. The data is
                ' copied from the live data directory below.
                CopyApplicationFiles(AppContext.BaseDirectory, portableFolder)

                Dim dataFolder As String = Path.Combine(portableFolder, "Data")
                Directory.CreateDirectory(dataFolder)
                Directory.CreateDirectory(Path.Combine(dataFolder, "Projects"))

                ' The database path comes from the Database instance rather than being built here.
                File.Copy(_database.GetDatabasePath(), Path.Combine(dataFolder, "Legion.db"), True)
                CopyDirectory(GetProjectsRoot(), Path.Combine(dataFolder, "Projects"))

                ' Writing this marker makes the copy start in portable mode. MainForm_Load checks
                ' only that the file exists; the text is for people reading it.
                File.WriteAllText(
            Path.Combine(portableFolder, "Portable.txt"),
            "Legion: Projects Manager portable application" & Environment.NewLine &
            "Created: " & DateTime.Now.ToString("F") & Environment.NewLine &
            "Run LegionProjectsManager.exe from this folder to use the USB copy." & Environment.NewLine &
            "Legion stores portable data in the Data folder.")

                MessageBox.Show(
            "Portable Legion application created at:" & Environment.NewLine &
            portableFolder & Environment.NewLine & Environment.NewLine &
            "The USB copy includes the Legion application, database, projects, screenshots, snippets, and notes." & Environment.NewLine & Environment.NewLine &
            "Run LegionProjectsManager.exe from the portable folder to use it directly from the USB drive.",
            "Portable Copy Created", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Portable Copy Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Recursive copy that overwrites existing files. It skips a folder named Data at any depth,
    ''' not just at the top.
    ''' </summary>
    Private Sub CopyApplicationFiles(ByVal source As String, ByVal target As String)
        Directory.CreateDirectory(target)
        For Each sourceFile As String In Directory.GetFiles(source)
            File.Copy(sourceFile, Path.Combine(target, Path.GetFileName(sourceFile)), True)
        Next

        For Each sourceFolder As String In Directory.GetDirectories(source)
            Dim folderName As String = Path.GetFileName(sourceFolder)
            If folderName.Equals("Data", StringComparison.OrdinalIgnoreCase) Then Continue For
            CopyApplicationFiles(sourceFolder, Path.Combine(target, folderName))
        Next
    End Sub

    ''' <summary>
    ''' Same recursive copy with overwrite, but with no folders skipped.
    ''' </summary>
    Private Sub CopyDirectory(ByVal source As String, ByVal target As String)
        Directory.CreateDirectory(target)
        For Each sourceFile As String In Directory.GetFiles(source)
            File.Copy(sourceFile, Path.Combine(target, Path.GetFileName(sourceFile)), True)
        Next

        For Each sourceFolder As String In Directory.GetDirectories(source)
            CopyDirectory(sourceFolder, Path.Combine(target, Path.GetFileName(sourceFolder)))
        Next
    End Sub

    Private Sub btnOpenFolder_Click(sender As Object, e As EventArgs) Handles btnOpenFolder.Click
        ' An empty or blank local path returns without a message; a path that does not exist gets
        ' one.
        If _selectedProject Is Nothing OrElse String.IsNullOrWhiteSpace(_selectedProject.LocalPath) Then Return
        If Directory.Exists(_selectedProject.LocalPath) Then
            Dim startInfo As New ProcessStartInfo(_selectedProject.LocalPath)
            ' Opening a folder goes through the shell, which needs UseShellExecute set to True.
            startInfo.UseShellExecute = True
            Process.Start(startInfo)
        Else
            MessageBox.Show("The project folder does not exist.", "Open Folder", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        MessageBox.Show("Legion: Projects Manager  by: SeldaVan" & Environment.NewLine & Environment.NewLine &
                        "A personal project, code snippet, screenshot and project information manager.",
                        "About Legion", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnCopySnippet_Click(sender As Object, e As EventArgs) Handles btnCopySnippet.Click
        ' Clipboard.SetText throws on an empty string, hence the check.
        If Not String.IsNullOrEmpty(txtSnippet.Text) Then Clipboard.SetText(txtSnippet.Text)
    End Sub
End Class
