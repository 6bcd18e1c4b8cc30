''' <summary>
''' Tests project creation, editing, deletion, search, folder opening, and the About and Exit menu
''' items through MainForm. Each test checks both what the window shows and what a new Database
''' reads back from the data folder. Most tests start from OpenMain with seeded projects and read
''' the single seeded project back as id 1. The startup test instead runs Program.Main in its own
''' message loop and closes the window from a timer.
''' </summary>
Public Class ProjectTests
    Inherits UiTest

    <Fact>
    Sub Start_opens_the_main_window_on_the_application_data_folder()
        ' A fresh config folder gives Program.Main an empty application data folder, so the later
        ' checks show that startup created Legion.db and Projects.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", NewFolder())
        Dim opened As MainForm = Nothing
        ' Program.Main blocks in its message loop, so a timer polls for the visible main window
        ' and clicks Exit so that Main returns.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                opened = Application.OpenForms.OfType(Of MainForm)().FirstOrDefault(Function(f) f.Visible)
                If opened Is Nothing Then Return
                ' The timer is disposed before the click so its tick cannot fire again while the
                ' window closes.
                timer.Dispose()
                opened.mnuExit.PerformClick()
            End Sub
        timer.Start()

        Program.Main()

        Assert.NotNull(opened)
        Assert.True(File.Exists(Path.Combine(AppDataFolder(), "Legion.db")))
        Assert.True(Directory.Exists(Path.Combine(AppDataFolder(), "Projects")))
    End Sub

    <Fact>
    Sub New_project_refuses_an_empty_name_then_saves_lists_and_shows_it()
        Dim main As MainForm = OpenMain()
        Dim stayedOpen As Boolean
        Answer(Sub(f)
                   Dim edit As ProjectEditForm = DirectCast(f, ProjectEditForm)
                   stayedOpen = RefusedWhenEmpty(edit.btnOK)
                   ' The padding checks that the name is trimmed before it is saved and listed.
                   edit.txtName.Text = "  Alpha  "
                   edit.cboType.Text = "C#"
                   edit.btnOK.PerformClick()
               End Sub)

        main.btnNew.PerformClick()

        Assert.True(stayedOpen)
        ' The new project is left selected, so its type shows in the details.
        Assert.Equal("Alpha", main.lstProjects.SelectedItems(0).Text)
        Assert.Equal("C#", main.lblProjectType.Text)
        Assert.Equal("Alpha", New Database(AppDataFolder()).GetProjects("").Single().Name)
    End Sub

    <Fact>
    Sub Edit_project_saves_every_field_and_sets_then_clears_the_completion_date()
        Dim main As MainForm = OpenMain(Project("Before"))
        SelectFirstProject(main)
        Answer(Sub(f)
                   Dim edit As ProjectEditForm = DirectCast(f, ProjectEditForm)
                   edit.txtName.Text = "After"
                   edit.cboType.Text = "Python"
                   edit.txtVersion.Text = "2.0"
                   edit.cboStatus.Text = "Complete"
                   edit.dtpStarted.Value = New Date(2020, 1, 2)
                   ' With the box checked, the picker's date is saved as DateCompleted; the second
                   ' edit unchecks it and expects Nothing.
                   edit.chkCompleted.Checked = True
                   edit.dtpCompleted.Value = New Date(2021, 3, 4)
                   edit.txtWebsite.Text = "site"
                   edit.txtRepository.Text = "repo"
                   edit.txtLocalPath.Text = "/tmp/x"
                   edit.txtTags.Text = "tag"
                   edit.txtDescription.Text = "desc"
                   edit.txtNotes.Text = "notes"
                   edit.btnOK.PerformClick()
               End Sub)

        main.btnEdit.PerformClick()

        Dim saved As ProjectRecord = New Database(AppDataFolder()).GetProject(1)
        Assert.Equal({"After", "Python", "2.0", "Complete", "site", "repo", "/tmp/x", "tag", "desc", "notes"},
                     {saved.Name, saved.ProjectType, saved.Version, saved.Status, saved.Website, saved.Repository, saved.LocalPath, saved.Tags, saved.Description, saved.Notes})
        Assert.Equal(New Date(2020, 1, 2), saved.DateStarted)
        Assert.Equal(New Date(2021, 3, 4), saved.DateCompleted.Value)
        ' The list row and the title both show the new name without reselecting the project.
        Assert.Equal("After", main.lstProjects.Items(0).Text)
        Assert.Equal("After", main.lblProjectTitle.Text)

        Answer(Sub(f)
                   Dim edit As ProjectEditForm = DirectCast(f, ProjectEditForm)
                   edit.chkCompleted.Checked = False
                   edit.btnOK.PerformClick()
               End Sub)
        ' The Edit menu item opens the same editor as the button.
        main.mnuProjectEdit.PerformClick()

        Assert.Null(New Database(AppDataFolder()).GetProject(1).DateCompleted)
    End Sub

    <Fact>
    Sub Delete_project_removes_its_rows_and_folder_after_yes()
        Dim main As MainForm = OpenMain(Project("Doomed"))
        Dim db As New Database(AppDataFolder())
        ' One snippet, one screenshot, one note and the project folder, so the delete can be shown
        ' to remove every kind of row and the files.
        db.SaveSnippet(New SnippetRecord() With {.ProjectId = 1, .Title = "s"})
        db.AddScreenshot(New ScreenshotRecord() With {.ProjectId = 1, .FileName = "a.png", .RelativePath = "Screenshots/a.png"})
        db.SaveProjectNote(New ProjectNoteRecord() With {.ProjectId = 1, .NoteText = "n"})
        Dim folder As String = Path.Combine(AppDataFolder(), "Projects", "1")
        Directory.CreateDirectory(Path.Combine(folder, "Screenshots"))
        SelectFirstProject(main)
        Answer(Press("Yes"))

        main.btnDelete.PerformClick()

        Assert.Null(db.GetProject(1))
        Assert.Empty(db.GetSnippets(1))
        Assert.Empty(db.GetScreenshots(1))
        Assert.Empty(db.GetProjectNotes(1))
        Assert.False(Directory.Exists(folder))
        Assert.Empty(main.lstProjects.Items)
        ' Once the selected project is gone, the details fall back to their no-selection text.
        Assert.Equal("No project selected", main.lblProjectTitle.Text)
        Assert.Empty(main.lstSnippets.Items)
        Assert.Empty(main.lstProjectNotes.Items)
    End Sub

    <Fact>
    Sub Search_filters_the_list_by_name_type_or_tags()
        Dim main As MainForm = OpenMain(Project("Alpha"), Project("Beta", "Python"), Project("Gamma", tags:="web, tools"))

        ' Lower-case "alp" finds Alpha, so the name match ignores case.
        main.txtSearch.Text = "alp"
        Assert.Equal({"Alpha"}, ListedProjects(main))
        Dim db As New Database(AppDataFolder())
        ' These rows are added after the first search, so selecting Alpha loads a snippet and a
        ' note that the next search must clear.
        db.SaveSnippet(New SnippetRecord() With {.ProjectId = 1, .Title = "s", .Code = "x"})
        db.SaveProjectNote(New ProjectNoteRecord() With {.ProjectId = 1, .NoteText = "n"})
        SelectFirstProject(main)
        main.lstSnippets.Items(0).Selected = True
        ' "python" finds Beta only through its type.
        main.txtSearch.Text = "python"
        Assert.Equal({"Beta"}, ListedProjects(main))
        ' The filtered-out project's details, snippets and notes are no longer shown.
        Assert.Equal({"No project selected", "—"}, {main.lblProjectTitle.Text, main.lblProjectType.Text})
        Assert.Empty(main.lstSnippets.Items)
        Assert.Equal("", main.txtSnippet.Text)
        Assert.Empty(main.lstProjectNotes.Items)
        ' The trailing space must be ignored, and "tools" matches the second tag in "web, tools".
        main.txtSearch.Text = "tools "
        Assert.Equal({"Gamma"}, ListedProjects(main))
        ' An empty search lists all three projects again.
        main.txtSearch.Text = ""
        Assert.Equal(3, ListedProjects(main).Length)
    End Sub

    <Fact>
    Sub Open_folder_reports_a_local_path_that_does_not_exist()
        Dim missing As ProjectRecord = Project("Gone")
        ' The path lies inside a fresh folder and is never created.
        missing.LocalPath = Path.Combine(NewFolder(), "missing")
        Dim main As MainForm = OpenMain(missing)
        SelectFirstProject(main)
        ' ReadMessage writes the message box text into slot 0, where it can be read after the
        ' click returns.
        Dim message(0) As String
        Answer(ReadMessage(message, "OK"))

        main.btnOpenFolder.PerformClick()

        Assert.Equal("The project folder does not exist.", message(0))
    End Sub

    <Fact>
    Sub About_shows_the_about_box_and_exit_closes_the_window()
        Dim main As MainForm = OpenMain()
        Dim message(0) As String
        Answer(ReadMessage(message, "OK"))

        main.mnuAbout.PerformClick()
        ' This runs only after the About box has been answered, because the first click returns
        ' only when that box closes.
        main.mnuExit.PerformClick()

        Assert.StartsWith("Legion: Projects Manager", message(0))
        ' Exit leaves the main window no longer visible.
        Assert.False(main.Visible)
    End Sub
End Class
