''' <summary>
''' Holds one dated note, linked to its project through ProjectId.
''' </summary>
Public Class ProjectNoteRecord
    Public Property Id As Integer
    Public Property ProjectId As Integer
    Public Property NoteText As String = ""
    Public Property NoteDate As Date = Date.Now
End Class
