' Keeps project records, with their code snippets, screenshots and dated notes, in one SQLite file
' inside a given data directory, and creates the four tables on construction if they are absent.
' Each data method opens its own connection, runs one parameterized command and disposes
' everything before returning, so calls share no connection state and only the path and connection
' string live on the instance. The save methods insert when the record's Id is zero and write the
' new row id back onto the passed object; otherwise they update by Id. Dates are stored as
' round-trip "O" text and parsed back with DateTime.Parse when rows are read.
Option Strict On
Option Explicit On

Imports System.IO
Imports Microsoft.Data.Sqlite

Public Class Database
    ''' <summary>
    ''' Full path of the database file, fixed once in the constructor and handed out by
    ''' GetDatabasePath.
    ''' </summary>
    Private ReadOnly _dbPath As String
    ''' <summary>
    ''' Pooling=False makes disposing a connection close the underlying SQLite connection rather
    ''' than keep it in a pool, so the file is not held open between calls.
    ''' </summary>
    Private ReadOnly _connectionString As String

    ''' <summary>
    ''' The order matters: the directory must exist before SQLite can create the file, and
    ''' _connectionString must be set before Initialize, because OpenConnection reads it.
    ''' CreateDirectory does nothing if the directory already exists.
    ''' </summary>
    Public Sub New(dataDirectory As String)
        Directory.CreateDirectory(dataDirectory)
        _dbPath = Path.Combine(dataDirectory, "Legion.db")
        _connectionString = $"Data Source={_dbPath};Pooling=False"
        Initialize()
    End Sub

    Public Function GetDatabasePath() As String
        Return _dbPath
    End Function

    ''' <summary>
    ''' Returns an already opened connection. The caller owns it and disposes it through Using, as
    ''' every method here does.
    ''' </summary>
    Private Function OpenConnection() As SqliteConnection
        Dim cn As New SqliteConnection(_connectionString)
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Sends all four CREATE TABLE statements as one command text, which Microsoft.Data.Sqlite runs
    ''' statement by statement. IF NOT EXISTS leaves existing tables untouched, so columns added to
    ''' these definitions later will not appear in an existing file.
    ''' </summary>
    Private Sub Initialize()
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText =
                    "CREATE TABLE IF NOT EXISTS Projects (" &
                    "Id INTEGER PRIMARY KEY AUTOINCREMENT," &
                    "Name TEXT NOT NULL," &
                    "ProjectType TEXT NOT NULL," &
                    "Description TEXT," &
                    "DateStarted TEXT NOT NULL," &
                    "DateCompleted TEXT," &
                    "Version TEXT," &
                    "Status TEXT," &
                    "Website TEXT," &
                    "Repository TEXT," &
                    "LocalPath TEXT," &
                    "Tags TEXT," &
                    "Notes TEXT," &
                    "CreatedAt TEXT NOT NULL," &
                    "UpdatedAt TEXT NOT NULL);" &
                    "CREATE TABLE IF NOT EXISTS Snippets (" &
                    "Id INTEGER PRIMARY KEY AUTOINCREMENT," &
                    "ProjectId INTEGER NOT NULL," &
                    "Title TEXT NOT NULL," &
                    "Language TEXT," &
                    "Code TEXT," &
                    "Notes TEXT," &
                    "CreatedAt TEXT NOT NULL," &
                    "UpdatedAt TEXT NOT NULL," &
                    "FOREIGN KEY(ProjectId) REFERENCES Projects(Id) ON DELETE CASCADE);" &
                    "CREATE TABLE IF NOT EXISTS Screenshots (" &
                    "Id INTEGER PRIMARY KEY AUTOINCREMENT," &
                    "ProjectId INTEGER NOT NULL," &
                    "FileName TEXT NOT NULL," &
                    "RelativePath TEXT NOT NULL," &
                    "Caption TEXT," &
                    "AddedAt TEXT NOT NULL," &
                    "FOREIGN KEY(ProjectId) REFERENCES Projects(Id) ON DELETE CASCADE);" &
                    "CREATE TABLE IF NOT EXISTS ProjectNotes (" &
                    "Id INTEGER PRIMARY KEY AUTOINCREMENT," &
                    "ProjectId INTEGER NOT NULL," &
                    "NoteText TEXT NOT NULL," &
                    "NoteDate TEXT NOT NULL," &
                    "FOREIGN KEY(ProjectId) REFERENCES Projects(Id) ON DELETE CASCADE);"
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Wraps the search text in % wildcards and reuses the single $q parameter for all three
    ''' columns. For example, "web" becomes "%web%", which matches a Name such as "MyWebApp" because
    ''' SQLite's LIKE ignores ASCII case. An empty or Nothing search becomes "%%", which returns
    ''' every project because Name is never null. Any % or _ in the input also acts as a wildcard.
    ''' </summary>
    Public Function GetProjects(search As String) As List(Of ProjectRecord)
        Dim results As New List(Of ProjectRecord)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "SELECT * FROM Projects WHERE Name LIKE $q OR ProjectType LIKE $q OR Tags LIKE $q ORDER BY Name;"
                cmd.Parameters.AddWithValue("$q", $"%{search}%")
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        results.Add(ReadProject(rd))
                    End While
                End Using
            End Using
        End Using
        Return results
    End Function

    ''' <summary>
    ''' Returning from inside the Using blocks still disposes the reader, command and connection.
    ''' Nothing is returned when no row has the given id.
    ''' </summary>
    Public Function GetProject(id As Integer) As ProjectRecord
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "SELECT * FROM Projects WHERE Id=$id;"
                cmd.Parameters.AddWithValue("$id", id)
                Using rd = cmd.ExecuteReader()
                    If rd.Read() Then
                        Return ReadProject(rd)
                    End If
                End Using
            End Using
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps the current reader row onto a new ProjectRecord. Convert.ToString turns a NULL (DBNull)
    ''' column into an empty string, so nullable text columns come back as "" rather than Nothing.
    ''' </summary>
    Private Function ReadProject(r As SqliteDataReader) As ProjectRecord
        Dim p As New ProjectRecord()
        p.Id = Convert.ToInt32(r("Id"))
        p.Name = Convert.ToString(r("Name"))
        p.ProjectType = Convert.ToString(r("ProjectType"))
        p.Description = Convert.ToString(r("Description"))
        p.DateStarted = DateTime.Parse(Convert.ToString(r("DateStarted")))
        ' The DBNull check is required, because Convert.ToString would give "" and DateTime.Parse
        ' throws on an empty string. A NULL leaves DateCompleted unset, which mirrors how
        ' SaveProject stores a missing value.
        If Not Convert.IsDBNull(r("DateCompleted")) Then p.DateCompleted = DateTime.Parse(Convert.ToString(r("DateCompleted")))
        p.Version = Convert.ToString(r("Version"))
        p.Status = Convert.ToString(r("Status"))
        p.Website = Convert.ToString(r("Website"))
        p.Repository = Convert.ToString(r("Repository"))
        p.LocalPath = Convert.ToString(r("LocalPath"))
        p.Tags = Convert.ToString(r("Tags"))
        p.Notes = Convert.ToString(r("Notes"))
        p.CreatedAt = DateTime.Parse(Convert.ToString(r("CreatedAt")))
        p.UpdatedAt = DateTime.Parse(Convert.ToString(r("UpdatedAt")))
        Return p
    End Function

    ''' <summary>
    ''' When Id is 0, the INSERT is batched with SELECT last_insert_rowid(), and ExecuteScalar
    ''' returns that id. The value is reliable because last_insert_rowid is tracked per connection
    ''' and this connection is private to the call. When Id is nonzero, the UPDATE leaves CreatedAt
    ''' as stored. In both cases UpdatedAt is stamped with the current local time, and the caller's
    ''' UpdatedAt is neither used nor changed on the object.
    ''' </summary>
    Public Function SaveProject(p As ProjectRecord) As Integer
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                If p.Id = 0 Then
                    cmd.CommandText = "INSERT INTO Projects(Name,ProjectType,Description,DateStarted,DateCompleted,Version,Status,Website,Repository,LocalPath,Tags,Notes,CreatedAt,UpdatedAt) VALUES($name,$type,$desc,$start,$complete,$ver,$status,$web,$repo,$path,$tags,$notes,$created,$updated); SELECT last_insert_rowid();"
                Else
                    cmd.CommandText = "UPDATE Projects SET Name=$name,ProjectType=$type,Description=$desc,DateStarted=$start,DateCompleted=$complete,Version=$ver,Status=$status,Website=$web,Repository=$repo,LocalPath=$path,Tags=$tags,Notes=$notes,UpdatedAt=$updated WHERE Id=$id;"
                End If
                cmd.Parameters.AddWithValue("$name", p.Name)
                cmd.Parameters.AddWithValue("$type", p.ProjectType)
                cmd.Parameters.AddWithValue("$desc", p.Description)
                cmd.Parameters.AddWithValue("$start", p.DateStarted.ToString("O"))
                ' CObj gives both branches of If the type Object. An absent completion date is
                ' written as SQL NULL, which ReadProject turns back into no value.
                cmd.Parameters.AddWithValue("$complete", If(p.DateCompleted.HasValue, CObj(p.DateCompleted.Value.ToString("O")), DBNull.Value))
                cmd.Parameters.AddWithValue("$ver", p.Version)
                cmd.Parameters.AddWithValue("$status", p.Status)
                cmd.Parameters.AddWithValue("$web", p.Website)
                cmd.Parameters.AddWithValue("$repo", p.Repository)
                cmd.Parameters.AddWithValue("$path", p.LocalPath)
                cmd.Parameters.AddWithValue("$tags", p.Tags)
                cmd.Parameters.AddWithValue("$notes", p.Notes)
                cmd.Parameters.AddWithValue("$created", p.CreatedAt.ToString("O"))
                cmd.Parameters.AddWithValue("$updated", DateTime.Now.ToString("O"))
                ' $id is bound only for an update, since the INSERT text has no $id placeholder.
                If p.Id <> 0 Then cmd.Parameters.AddWithValue("$id", p.Id)
                If p.Id = 0 Then
                    p.Id = Convert.ToInt32(cmd.ExecuteScalar())
                Else
                    cmd.ExecuteNonQuery()
                End If
            End Using
        End Using
        ' For an update this returns the unchanged Id, even when no row matched it.
        Return p.Id
    End Function

    Public Sub DeleteProject(id As Integer)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "PRAGMA foreign_keys=ON; DELETE FROM Projects WHERE Id=$id;"
                cmd.Parameters.AddWithValue("$id", id)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Lists one project's snippets in title order, using the same NULL-to-empty-string mapping as
    ''' ReadProject.
    ''' </summary>
    Public Function GetSnippets(projectId As Integer) As List(Of SnippetRecord)
        Dim rows As New List(Of SnippetRecord)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "SELECT * FROM Snippets WHERE ProjectId=$pid ORDER BY Title;"
                cmd.Parameters.AddWithValue("$pid", projectId)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim s As New SnippetRecord()
                        s.Id = Convert.ToInt32(rd("Id"))
                        s.ProjectId = Convert.ToInt32(rd("ProjectId"))
                        s.Title = Convert.ToString(rd("Title"))
                        s.Language = Convert.ToString(rd("Language"))
                        s.Code = Convert.ToString(rd("Code"))
                        s.Notes = Convert.ToString(rd("Notes"))
                        s.CreatedAt = DateTime.Parse(Convert.ToString(rd("CreatedAt")))
                        s.UpdatedAt = DateTime.Parse(Convert.ToString(rd("UpdatedAt")))
                        rows.Add(s)
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Follows the same insert-or-update pattern as SaveProject. The UPDATE does not touch
    ''' ProjectId or CreatedAt, so saving an existing snippet cannot move it to another project.
    ''' </summary>
    Public Function SaveSnippet(s As SnippetRecord) As Integer
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                If s.Id = 0 Then
                    cmd.CommandText = "INSERT INTO Snippets(ProjectId,Title,Language,Code,Notes,CreatedAt,UpdatedAt) VALUES($pid,$title,$lang,$code,$notes,$created,$updated); SELECT last_insert_rowid();"
                Else
                    cmd.CommandText = "UPDATE Snippets SET Title=$title,Language=$lang,Code=$code,Notes=$notes,UpdatedAt=$updated WHERE Id=$id;"
                End If
                cmd.Parameters.AddWithValue("$pid", s.ProjectId)
                cmd.Parameters.AddWithValue("$title", s.Title)
                cmd.Parameters.AddWithValue("$lang", s.Language)
                cmd.Parameters.AddWithValue("$code", s.Code)
                cmd.Parameters.AddWithValue("$notes", s.Notes)
                cmd.Parameters.AddWithValue("$created", s.CreatedAt.ToString("O"))
                cmd.Parameters.AddWithValue("$updated", DateTime.Now.ToString("O"))
                If s.Id <> 0 Then cmd.Parameters.AddWithValue("$id", s.Id)
                If s.Id = 0 Then
                    s.Id = Convert.ToInt32(cmd.ExecuteScalar())
                Else
                    cmd.ExecuteNonQuery()
                End If
            End Using
        End Using
        Return s.Id
    End Function

    ''' <summary>
    ''' Deleting an id that does not exist affects no rows and raises no error.
    ''' </summary>
    Public Sub DeleteSnippet(id As Integer)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "DELETE FROM Snippets WHERE Id=$id;"
                cmd.Parameters.AddWithValue("$id", id)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function GetScreenshots(projectId As Integer) As List(Of ScreenshotRecord)
        Dim rows As New List(Of ScreenshotRecord)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                ' AddedAt is sorted as text. Because "O" strings are fixed-width and year-first,
                ' text order matches time order as long as the stored values share the same
                ' offset.
                cmd.CommandText = "SELECT * FROM Screenshots WHERE ProjectId=$pid ORDER BY AddedAt DESC;"
                cmd.Parameters.AddWithValue("$pid", projectId)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim s As New ScreenshotRecord()
                        s.Id = Convert.ToInt32(rd("Id"))
                        s.ProjectId = Convert.ToInt32(rd("ProjectId"))
                        s.FileName = Convert.ToString(rd("FileName"))
                        s.RelativePath = Convert.ToString(rd("RelativePath"))
                        s.Caption = Convert.ToString(rd("Caption"))
                        s.AddedAt = DateTime.Parse(Convert.ToString(rd("AddedAt")))
                        rows.Add(s)
                    End While
                End Using
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Stores AddedAt exactly as the caller supplied it, not the current time, and returns no id.
    ''' RelativePath is saved as given; resolving it against a base folder is left to the caller.
    ''' </summary>
    Public Sub AddScreenshot(s As ScreenshotRecord)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "INSERT INTO Screenshots(ProjectId,FileName,RelativePath,Caption,AddedAt) VALUES($pid,$file,$path,$caption,$date);"
                cmd.Parameters.AddWithValue("$pid", s.ProjectId)
                cmd.Parameters.AddWithValue("$file", s.FileName)
                cmd.Parameters.AddWithValue("$path", s.RelativePath)
                cmd.Parameters.AddWithValue("$caption", s.Caption)
                cmd.Parameters.AddWithValue("$date", s.AddedAt.ToString("O"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub DeleteScreenshot(id As Integer)
        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = "DELETE FROM Screenshots WHERE Id=$id;"
                cmd.Parameters.AddWithValue("$id", id)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Sorts newest first, with Id DESC as a tiebreak, so notes that share a NoteDate show the most
    ''' recently inserted one first.
    ''' </summary>
    Public Function GetProjectNotes(projectId As Integer) As List(Of ProjectNoteRecord)

        Dim rows As New List(Of ProjectNoteRecord)

        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()

                cmd.CommandText =
                "SELECT * FROM ProjectNotes " &
                "WHERE ProjectId=$pid ORDER BY NoteDate DESC, Id DESC;"

                cmd.Parameters.AddWithValue("$pid", projectId)

                Using rd = cmd.ExecuteReader()

                    While rd.Read()

                        Dim n As New ProjectNoteRecord()

                        n.Id = Convert.ToInt32(rd("Id"))
                        n.ProjectId = Convert.ToInt32(rd("ProjectId"))
                        n.NoteText = Convert.ToString(rd("NoteText"))
                        n.NoteDate = DateTime.Parse(Convert.ToString(rd("NoteDate")))

                        rows.Add(n)

                    End While

                End Using

            End Using
        End Using

        Return rows

    End Function

    ''' <summary>
    ''' Uses the same insert-or-update pattern as the other save methods. An update changes only
    ''' NoteText and NoteDate, so a note stays with the project it was created under.
    ''' </summary>
    Public Function SaveProjectNote(note As ProjectNoteRecord) As Integer

        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()

                If note.Id = 0 Then

                    cmd.CommandText =
                    "INSERT INTO ProjectNotes(ProjectId,NoteText,NoteDate) " &
                    "VALUES($pid,$text,$date); SELECT last_insert_rowid();"

                Else

                    cmd.CommandText =
                    "UPDATE ProjectNotes " &
                    "SET NoteText=$text,NoteDate=$date WHERE Id=$id;"

                End If

                cmd.Parameters.AddWithValue("$pid", note.ProjectId)
                cmd.Parameters.AddWithValue("$text", note.NoteText)
                cmd.Parameters.AddWithValue("$date", note.NoteDate.ToString("O"))

                If note.Id <> 0 Then
                    cmd.Parameters.AddWithValue("$id", note.Id)
                End If

                If note.Id = 0 Then
                    ' ExecuteScalar returns the id from the batched last_insert_rowid() query, and
                    ' that id is written back onto the passed note.
                    note.Id = Convert.ToInt32(cmd.ExecuteScalar())
                Else
                    cmd.ExecuteNonQuery()
                End If

            End Using
        End Using

        Return note.Id

    End Function

    ''' <summary>
    ''' Deletes a single note by its own id. Notes are also removed by the cascade when
    ''' DeleteProject deletes their project.
    ''' </summary>
    Public Sub DeleteProjectNote(id As Integer)

        Using cn = OpenConnection()
            Using cmd = cn.CreateCommand()

                cmd.CommandText = "DELETE FROM ProjectNotes WHERE Id=$id;"
                cmd.Parameters.AddWithValue("$id", id)

                cmd.ExecuteNonQuery()

            End Using
        End Using

    End Sub

End Class
