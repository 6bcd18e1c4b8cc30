''' <summary>
''' Tests adding, editing, deleting, showing and copying code snippets from the main window.
''' OpenWithSnippet saves one VB.NET snippet for project 1 and selects both the project and the
''' snippet, so the edit, delete and display tests start with it loaded. The add test switches to
''' portable mode by creating Portable.txt and a Data folder beside the test binaries. It removes
''' both in Finally, so the tests after it see the per-user folder again even when an assertion
''' fails.
''' </summary>
Public Class SnippetTests
    Inherits UiTest

    Private Function OpenWithSnippet(code As String) As MainForm
        Dim main As MainForm = OpenMain(Project("Host"))
        Call New Database(AppDataFolder()).SaveSnippet(New SnippetRecord() With {.ProjectId = 1, .Title = "Greeting", .Language = "VB.NET", .Code = code})
        SelectFirstProject(main)
        main.lstSnippets.Items(0).Selected = True
        Return main
    End Function

    <Fact>
    Sub Add_snippet_refuses_an_empty_title_and_saves_to_the_main_windows_database_in_portable_mode()
        ' With this marker present, the main window and the snippet save must both use the Data
        ' folder beside the program, not AppDataFolder.
        Dim marker As String = Path.Combine(AppContext.BaseDirectory, "Portable.txt")
        Dim portableData As String = Path.Combine(AppContext.BaseDirectory, "Data")
        File.WriteAllText(marker, "")
        Try
            Call New Database(portableData).SaveProject(Project("Portable project"))
            ' No projects go into the per-user folder; the project that gets selected comes from
            ' the portable Data folder.
            Dim main As MainForm = OpenMain()
            SelectFirstProject(main)
            Dim stayedOpen As Boolean
            Answer(Sub(f)
                       Dim snippet As SnippetForm = DirectCast(f, SnippetForm)
                       stayedOpen = RefusedWhenEmpty(snippet.btnOK)
                       snippet.txtTitle.Text = "Portable snip"
                       snippet.cboLanguage.Text = "Python"
                       snippet.txtCode.Text = "print('hi')"
                       snippet.btnOK.PerformClick()
                   End Sub)

            main.btnAddSnippet.PerformClick()

            Assert.True(stayedOpen)
            Assert.Equal("Portable snip", main.lstSnippets.Items(0).Text)
            Dim saved As SnippetRecord = New Database(portableData).GetSnippets(1).Single()
            Assert.Equal({"Portable snip", "Python", "print('hi')"}, {saved.Title, saved.Language, saved.Code})
            ' The per-user database stays empty, so the snippet went only to the main window's
            ' portable database.
            Assert.Empty(New Database(AppDataFolder()).GetSnippets(1))
        Finally
            File.Delete(marker)
            Directory.Delete(portableData, True)
        End Try
    End Sub

    <Fact>
    Sub Edit_snippet_saves_and_shows_the_changes()
        Dim main As MainForm = OpenWithSnippet("Dim a = 1")
        Answer(Sub(f)
                   Dim snippet As SnippetForm = DirectCast(f, SnippetForm)
                   snippet.txtTitle.Text = "Farewell"
                   snippet.txtCode.Text = "Dim b = 2"
                   snippet.btnOK.PerformClick()
               End Sub)

        main.btnEditSnippet.PerformClick()

        Assert.Equal("Farewell", main.lstSnippets.Items(0).Text)
        Dim saved As SnippetRecord = New Database(AppDataFolder()).GetSnippets(1).Single()
        Assert.Equal({"Farewell", "Dim b = 2"}, {saved.Title, saved.Code})
    End Sub

    <Fact>
    Sub Delete_snippet_removes_it_after_yes()
        Dim main As MainForm = OpenWithSnippet("Dim a = 1")
        Answer(Press("Yes"))

        main.btnDeleteSnippet.PerformClick()

        Assert.Empty(main.lstSnippets.Items)
        Assert.Empty(New Database(AppDataFolder()).GetSnippets(1))
    End Sub

    <Fact>
    Sub Selected_snippet_is_shown_coloured_and_copy_code_puts_it_on_the_clipboard()
        Dim code As String = "Dim s As String = ""x"" ' note"
        Dim main As MainForm = OpenWithSnippet(code)
        ' Selects a single character and returns its colour, so one position of the highlighted
        ' text can be checked at a time.
        Dim colourAt = Function(index As Integer)
                           main.txtSnippet.Select(index, 1)
                           Return main.txtSnippet.SelectionColor
                       End Function

        ' The label shows the title, two spaces, then the language in brackets.
        Assert.Equal("Greeting  [VB.NET]", main.lblSnippetName.Text)
        Assert.Equal(code, main.txtSnippet.Text)
        ' In Dim s As String = "x" ' note, index 0 is in Dim, 4 is s, 18 is the opening quote and
        ' 23 is inside the comment after the quote mark.
        Assert.Equal(Color.DeepSkyBlue, colourAt(0))
        Assert.Equal(Color.Gainsboro, colourAt(4))
        Assert.Equal(Color.LightGreen, colourAt(18))
        Assert.Equal(Color.DarkSeaGreen, colourAt(23))

        main.btnCopySnippet.PerformClick()

        ' The clipboard gets the plain code text, exactly as saved.
        Assert.Equal(code, Clipboard.GetText())
    End Sub
End Class
