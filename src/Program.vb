''' <summary>
''' Starts the app on an STA thread and runs MainForm until it closes.
''' </summary>
Module Program
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(New MainForm())
    End Sub
End Module
