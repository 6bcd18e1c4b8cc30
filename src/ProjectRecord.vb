''' <summary>
''' Holds one project's details; its string properties start as empty or preset text rather than
''' Nothing.
''' </summary>
Public Class ProjectRecord
    Public Property Id As Integer
    Public Property Name As String = ""
    Public Property ProjectType As String = "VB.NET"
    Public Property Description As String = ""
    Public Property DateStarted As Date = Date.Today
    ''' <summary>
    ''' Nullable, so a project without a completion date keeps Nothing here.
    ''' </summary>
    Public Property DateCompleted As Date?
    Public Property Version As String = "1.0.0"
    Public Property Status As String = "Active"
    Public Property Website As String = ""
    Public Property Repository As String = ""
    Public Property LocalPath As String = ""
    Public Property Tags As String = ""
    Public Property Notes As String = ""
    ''' <summary>
    ''' Both timestamps read the clock when each instance is constructed.
    ''' </summary>
    Public Property CreatedAt As Date = Date.Now
    Public Property UpdatedAt As Date = Date.Now
End Class
