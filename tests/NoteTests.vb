''' <summary>
''' Tests adding, editing and deleting project notes through the main window, and the order in which
''' the database returns notes. OpenWithNote saves one note for project 1 directly through Database
''' and then selects the project, so the list is filled when the selection loads it. Answer steps
''' are queued before each click. A step may queue further answers itself, as RefusedWhenEmpty does
''' for its refusal message.
''' </summary>
Public Class NoteTests
    Inherits UiTest

    Private Function OpenWithNote(text As String, noteDate As Date) As MainForm
        Dim main As MainForm = OpenMain(Project("Noted"))
        ' ProjectId 1 is the single project OpenMain saved in the fresh folder.
        Call New Database(AppDataFolder()).SaveProjectNote(New ProjectNoteRecord() With {.ProjectId = 1, .NoteText = text, .NoteDate = noteDate})
        SelectFirstProject(main)
        Return main
    End Function

    Private Function ListedNotes(main As MainForm) As String()
        ' Sub-item 1 holds the note text; the item's own Text holds the formatted date.
        Return main.lstProjectNotes.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray()
    End Function

    <Fact>
    Sub Add_note_refuses_an_empty_note_and_lists_the_saved_one_newest_first()
        Dim main As MainForm = OpenWithNote("older", New Date(2020, 5, 6, 7, 8, 0))
        Dim stayedOpen, enterLeftToNote As Boolean
        Dim shownDate As Date
        Answer(Sub(f)
                   Dim note As ProjectNoteForm = DirectCast(f, ProjectNoteForm)
                   shownDate = note.dtpNoteDate.Value
                   ' This runs before any text is typed, so OK meets an empty note and must be
                   ' refused with the dialog still visible.
                   stayedOpen = RefusedWhenEmpty(note.btnOK)
                   ' Enter while typing, as the message loop hands it on: left to the note box, not to Save Note.
                   note.txtNote.Text = "first line"
                   Dim enter As Message = Message.Create(note.txtNote.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)
                   ' PreProcessMessage returning False means the text box did not pass Enter on as
                   ' a dialog key, so the form is not accepted and stays visible.
                   enterLeftToNote = Not note.txtNote.PreProcessMessage(enter) AndAlso note.Visible
                   ' The padding checks that the saved note is trimmed to "newer".
                   note.txtNote.Text = "  newer  "
                   note.btnOK.PerformClick()
               End Sub)

        main.mnuAddProjectNote.PerformClick()

        Assert.True(stayedOpen)
        Assert.True(enterLeftToNote)
        ' The new-note dialog must default its date to the current time, within the last minute.
        Assert.InRange(shownDate, Date.Now.AddMinutes(-1), Date.Now)
        Assert.Equal({"newer", "older"}, ListedNotes(main))
        ' The older note is second because the list is newest first; its date column reads
        ' yyyy-MM-dd HH:mm, so 7:08 on 6 May 2020 shows as 2020-05-06 07:08.
        Assert.Equal("2020-05-06 07:08", main.lstProjectNotes.Items(1).Text)
    End Sub

    <Fact>
    Sub Edit_note_from_the_button_or_a_double_click_saves_and_shows_the_changes()
        Dim main As MainForm = OpenWithNote("first", Date.Now)
        main.lstProjectNotes.Items(0).Selected = True
        ' Each edit gets its own step; CType turns the lambda into the Action(Of Form) that Answer
        ' takes.
        Dim rewrite = Function(text As String) CType(Sub(f As Form)
                                                         Dim note As ProjectNoteForm = DirectCast(f, ProjectNoteForm)
                                                         note.txtNote.Text = text
                                                         note.btnOK.PerformClick()
                                                     End Sub, Action(Of Form))
        Answer(rewrite("second"))
        main.btnEditProjectNote.PerformClick()
        Assert.Equal({"second"}, ListedNotes(main))

        main.lstProjectNotes.Items(0).Selected = True
        Answer(rewrite("third"))
        ' A ListView has no PerformClick for a double-click, so RaiseMouse invokes the protected
        ' OnDoubleClick.
        RaiseMouse(main.lstProjectNotes, "OnDoubleClick")

        Assert.Equal({"third"}, ListedNotes(main))
        Assert.Equal("third", New Database(AppDataFolder()).GetProjectNotes(1).Single().NoteText)
    End Sub

    <Fact>
    Sub Delete_note_removes_it_after_yes()
        Dim main As MainForm = OpenWithNote("gone soon", Date.Now)
        main.lstProjectNotes.Items(0).Selected = True
        Answer(Press("Yes"))

        main.btnDeleteProjectNote.PerformClick()

        Assert.Empty(main.lstProjectNotes.Items)
        Assert.Empty(New Database(AppDataFolder()).GetProjectNotes(1))
    End Sub

    <Fact>
    Sub Notes_with_the_same_date_list_the_later_one_first()
        Dim db As New Database(NewFolder())
        Dim sameDate As New Date(2024, 1, 1, 9, 0, 0)
        db.SaveProjectNote(New ProjectNoteRecord() With {.ProjectId = 1, .NoteText = "first", .NoteDate = sameDate})
        db.SaveProjectNote(New ProjectNoteRecord() With {.ProjectId = 1, .NoteText = "second", .NoteDate = sameDate})

        ' Both notes share one date, so only a tiebreak beyond the date puts the later-saved
        ' "second" first.
        Assert.Equal({"second", "first"}, db.GetProjectNotes(1).Select(Function(n) n.NoteText))
    End Sub
End Class
