''' <summary>
''' Describes one screenshot file linked to a project through ProjectId, with its path and caption.
''' </summary>
Public Class ScreenshotRecord
    Public Property Id As Integer
    Public Property ProjectId As Integer
    Public Property FileName As String = ""
    Public Property RelativePath As String = ""
    Public Property Caption As String = ""
    Public Property AddedAt As Date = Date.Now
End Class
