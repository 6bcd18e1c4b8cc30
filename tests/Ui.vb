Imports System.Reflection

' The tests share one process-wide data folder setting and Portable.txt, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the main window on a fresh data folder and answers the dialogs its handlers open, the way
''' a user would under Xvfb.
''' </summary>
Module Ui
    ''' <summary>
    ''' Points the per-user application data folder (XDG_CONFIG_HOME under Mono) at a new empty
    ''' folder, saves the given projects there, and shows the main window.
    ''' </summary>
    Function OpenMain(ParamArray projects As ProjectRecord()) As MainForm
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", NewFolder())
        Dim db As New Database(AppDataFolder())
        For Each project As ProjectRecord In projects
            db.SaveProject(project)
        Next
        Dim main As New MainForm()
        main.Show()
        Return main
    End Function

    Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "legion-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Function AppDataFolder() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Legion Projects Manager")
    End Function

    Function Project(name As String, Optional type As String = "VB.NET", Optional tags As String = "") As ProjectRecord
        Return New ProjectRecord() With {.Name = name, .ProjectType = type, .Tags = tags}
    End Function

    Function ListedProjects(main As MainForm) As String()
        Return main.lstProjects.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    Sub SelectFirstProject(main As MainForm)
        main.lstProjects.Items(0).Selected = True
    End Sub

    ''' <summary>
    ''' Answer timers still waiting for a dialog; a test that ends early leaves none for the next.
    ''' </summary>
    Friend ReadOnly Pending As New List(Of Timer)

    ''' <summary>
    ''' Answers the dialogs that open from now on, one step each, in the order they open.
    ''' </summary>
    Sub Answer(ParamArray steps As Action(Of Form)())
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim index As Integer = 0
        Dim timer As New Timer With {.Interval = 50}
        Pending.Add(timer)
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso Not seen.Contains(f))
                If dialog Is Nothing Then Return
                seen.Add(dialog)
                index += 1
                If index = steps.Length Then timer.Dispose()
                steps(index - 1)(dialog)
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Presses a dialog's OK while its required field is empty, answers the message box that
    ''' refuses it, and tells whether the dialog stayed open.
    ''' </summary>
    Function RefusedWhenEmpty(ok As Button) As Boolean
        Answer(Press("OK"))
        ok.PerformClick()
        Return ok.FindForm().Visible
    End Function

    Function Press(text As String) As Action(Of Form)
        Return Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>
    ''' Types into the File name box of Mono's file dialog and accepts it. Several files are given
    ''' as "a" "b".
    ''' </summary>
    Function ChooseFile(fileName As String) As Action(Of Form)
        Return Sub(f)
                   f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                   f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Function ChooseFolder(folder As String) As Action(Of Form)
        Return Sub(f)
                   DirectCast(Field(f, "owner"), FolderBrowserDialog).SelectedPath = folder
                   Press("OK")(f)
               End Sub
    End Function

    ''' <summary>
    ''' Keeps the text of a message box in into(0), then presses its button.
    ''' </summary>
    Function ReadMessage(into As String(), button As String) As Action(Of Form)
        Return Sub(f)
                   into(0) = CStr(Field(f, "msgbox_text"))
                   Press(button)(f)
               End Sub
    End Function

    Function Field(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>
    ''' A mouse click or double-click on a control that has no PerformClick.
    ''' </summary>
    Sub RaiseMouse(control As Control, handlerName As String)
        GetType(Control).GetMethod(handlerName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})
    End Sub
End Module

''' <summary>
''' Closes the windows a test left open, so the next test starts with none.
''' </summary>
Public MustInherit Class UiTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each timer As Timer In Pending
            timer.Dispose()
        Next
        Pending.Clear()
        For Each openForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            openForm.Close()
        Next
    End Sub
End Class
