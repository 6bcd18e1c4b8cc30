''' <summary>
''' Holds one code snippet, linked to its project through ProjectId.
''' </summary>
Public Class SnippetRecord
    Public Property Id As Integer
    Public Property ProjectId As Integer
    Public Property Title As String = ""
    Public Property Language As String = "VB.NET"
    Public Property Code As String = ""
    Public Property Notes As String = ""
    ''' <summary>
    ''' Both stamps read the clock when the record is constructed.
    ''' </summary>
    Public Property CreatedAt As Date = Date.Now
    Public Property UpdatedAt As Date = Date.Now
End Class
