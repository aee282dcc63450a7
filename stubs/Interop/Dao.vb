' Stand-in for the Access database engine (DAO), which is not to be had here.
' Only the members the programs call are here. The storage is handed to SQLite through
' Mono.Data.Sqlite: an .mdb path is opened as a SQLite database file. Each change reaches the
' file at once. Indexes are the SQLite indexes named "<table>.<index name>".
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Microsoft.Office.Interop.Access.Dao

    Public Class DBEngine
        Public ReadOnly Property Workspaces As New Workspaces

        ''' <summary>
        ''' Options, ReadOnly and Connect are ignored in this stub, so the file always opens for
        ''' writing. DAO honours them, and a database opened with ReadOnly True refuses changes.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
            Return New Database(Name)
        End Function
    End Class

    Public Class Workspaces
        Private ReadOnly ws As New Workspace

        ''' <summary>
        ''' Index is ignored, and the one workspace comes back for any value. DAO's Workspaces
        ''' collection raises an error for an index beyond its members.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Workspace
            Get
                Return ws
            End Get
        End Property
    End Class

    Public Class Workspace
        ''' <summary>
        ''' As in DBEngine.OpenDatabase, Options, ReadOnly and Connect are ignored here.
        ''' </summary>
        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Options As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As Database
            Return New Database(Name)
        End Function
    End Class

    Public Class Database
        Friend ReadOnly Connection As SqliteConnection

        Friend Sub New(ByVal name As String)
            Dim path As String = name.Replace("\", "/")
            If Not File.Exists(path) Then
                ' Access finds a file whatever the case of its name.
                Dim dir As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
                If Directory.Exists(dir) Then
                    For Each candidate As String In Directory.GetFiles(dir)
                        If String.Equals(IO.Path.GetFileName(candidate), IO.Path.GetFileName(path), StringComparison.OrdinalIgnoreCase) Then path = candidate
                    Next
                End If
                If Not File.Exists(path) Then Err.Raise(3024, "DAO.Workspace", "Could not find file '" & name & "'.")
            End If
            Connection = New SqliteConnection("Data Source=" & path & ";Version=3;Default Timeout=30")
            Connection.Open()
            Run("PRAGMA synchronous=OFF")
        End Sub

        Friend Function Command(ByVal sql As String, ByVal ParamArray values() As Object) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, Connection)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.Add(New SqliteParameter("@p" & i, values(i)))
            Next
            Return cmd
        End Function

        Friend Sub Run(ByVal sql As String, ByVal ParamArray values() As Object)
            Using cmd As SqliteCommand = Command(sql, values)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Execute(ByVal Query As String)
            Run(Query)
        End Sub

        ''' <summary>
        ''' Name is read only as a table name, so SQL text fails here with error 3078. DAO also
        ''' opens a recordset from a query or a SQL statement.
        ''' </summary>
        Public Function OpenRecordset(ByVal Name As String) As Recordset
            Return New Recordset(Me, Name)
        End Function

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class Field
        Private ReadOnly rs As Recordset
        Private ReadOnly col As Integer

        Friend Sub New(ByVal owner As Recordset, ByVal column As Integer)
            rs = owner
            col = column
        End Sub

        Public Property Value As Object
            Get
                Return rs.GetValue(col)
            End Get
            Set(ByVal v As Object)
                rs.SetValue(col, v)
            End Set
        End Property
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset

        Friend Sub New(ByVal owner As Recordset)
            rs = owner
        End Sub

        Default Public ReadOnly Property Item(ByVal Name As String) As Field
            Get
                Return New Field(rs, rs.ColumnOf(Name))
            End Get
        End Property
    End Class

    ''' <summary>A table-type recordset: the rows of one table, in the order added or in the order of its Index.</summary>
    Public Class Recordset
        Private Enum EditMode
            None
            Add
            Edit
        End Enum

        Private Class Row
            Public Id As Long
            Public Key() As Object
        End Class

        Private ReadOnly db As Database
        Private ReadOnly table As String
        Private ReadOnly names As New List(Of String)
        Private ReadOnly kinds As New List(Of String)
        Private ReadOnly defaults As New List(Of Object)
        Private keyCols() As Integer = {}
        Private rows As New List(Of Row)
        Private pos As Integer
        Private current() As Object
        Private pending() As Object
        Private mode As EditMode = EditMode.None
        Private deleted As Boolean
        Private indexName As String = ""

        Friend Sub New(ByVal database As Database, ByVal tableName As String)
            db = database
            table = tableName
            Using cmd As SqliteCommand = db.Command("PRAGMA table_info(" & Quote(table) & ")")
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        names.Add(CStr(r("name")))
                        Dim kind As String = UCase(CStr(r("type")))
                        If kind.Contains("INT") Then
                            kinds.Add("I")
                        ElseIf kind.Contains("CHAR") Or kind.Contains("TEXT") Then
                            kinds.Add("T")
                        Else
                            kinds.Add("D")
                        End If
                        defaults.Add(Literal(r("dflt_value")))
                    End While
                End Using
            End Using
            If names.Count = 0 Then Err.Raise(3078, "DAO.Database", "Cannot find the input table '" & table & "'.")
            Fields = New Fields(Me)
            Load()
        End Sub

        Public ReadOnly Property Fields As Fields

        Default Public Property Item(ByVal Name As String) As Object
            Get
                Return Fields(Name).Value
            End Get
            Set(ByVal v As Object)
                Fields(Name).Value = v
            End Set
        End Property

        Public ReadOnly Property NoMatch As Boolean = False

        Public ReadOnly Property EOF As Boolean
            Get
                Return pos >= rows.Count
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return rows.Count
            End Get
        End Property

        Public Property Index As String
            Get
                Return indexName
            End Get
            Set(ByVal v As String)
                If String.Equals(v, indexName, StringComparison.OrdinalIgnoreCase) Then
                    ' the same order again: the rows are already in it
                    Forget()
                    MoveTo(0)
                    Exit Property
                End If
                Dim cols As New List(Of Integer)
                Using cmd As SqliteCommand = db.Command("PRAGMA index_info(" & Quote(table & "." & v) & ")")
                    Using r As SqliteDataReader = cmd.ExecuteReader()
                        While r.Read()
                            cols.Add(ColumnOf(CStr(r("name"))))
                        End While
                    End Using
                End Using
                If cols.Count = 0 Then Err.Raise(3800, "DAO.Recordset", "'" & v & "' is not an index in this table.")
                indexName = v
                keyCols = cols.ToArray()
                Load()
            End Set
        End Property

        ''' <summary>Reads the rows' ids and index keys, in index order, and makes the first row current.</summary>
        Private Sub Load()
            Dim sql As String = "SELECT rowid"
            Dim order As String = ""
            For Each c As Integer In keyCols
                sql &= ", " & Quote(names(c))
                order &= Quote(names(c)) & " COLLATE NOCASE, "
            Next
            sql &= " FROM " & Quote(table) & " ORDER BY " & order & "rowid"
            rows = New List(Of Row)
            deleted = False
            Using cmd As SqliteCommand = db.Command(sql)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim row As New Row With {.Id = Convert.ToInt64(r(0))}
                        ReDim row.Key(keyCols.Length - 1)
                        For k As Integer = 0 To keyCols.Length - 1
                            row.Key(k) = Typed(keyCols(k), r(k + 1))
                        Next
                        rows.Add(row)
                    End While
                End Using
            End Using
            MoveTo(0)
        End Sub

        Friend Function ColumnOf(ByVal name As String) As Integer
            For i As Integer = 0 To names.Count - 1
                If String.Equals(names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Err.Raise(3265, "DAO.Fields", "Item not found in this collection.")
            Return -1
        End Function

        Friend Function GetValue(ByVal col As Integer) As Object
            If mode <> EditMode.None Then Return pending(col)
            If current Is Nothing Then Err.Raise(3021, "DAO.Field", "No current record.")
            Return current(col)
        End Function

        Friend Sub SetValue(ByVal col As Integer, ByVal v As Object)
            If mode = EditMode.None Then Err.Raise(3020, "DAO.Field", "Update or CancelUpdate without AddNew or Edit.")
            pending(col) = Typed(col, v)
        End Sub

        ''' <summary>A value as its column's type, as Access stores it: "01" in a number column is 1.</summary>
        Private Function Typed(ByVal col As Integer, ByVal v As Object) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Select Case kinds(col)
                Case "I"
                    Return CInt(v)
                Case "T"
                    Return CStr(v)
                Case Else
                    Return CDbl(v)
            End Select
        End Function

        Private Function Literal(ByVal sqlDefault As Object) As Object
            If IsDBNull(sqlDefault) Then Return DBNull.Value
            Dim s As String = CStr(sqlDefault)
            If s.StartsWith("'") Then Return s.Substring(1, s.Length - 2).Replace("''", "'")
            Return Val(s)
        End Function

        Private Shared Function Quote(ByVal name As String) As String
            Return """" & name.Replace("""", """""") & """"
        End Function

        ''' <summary>Forgets a deleted record: the record after it takes its place.</summary>
        Private Sub Forget()
            If deleted Then rows.RemoveAt(pos)
            deleted = False
        End Sub

        ''' <summary>Drops a pending change and makes row p current.</summary>
        Private Sub MoveTo(ByVal p As Integer)
            mode = EditMode.None
            pos = p
            current = Nothing
            If pos < 0 Or pos >= rows.Count Then Exit Sub
            Using cmd As SqliteCommand = db.Command("SELECT * FROM " & Quote(table) & " WHERE rowid = @p0", rows(pos).Id)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    If r.Read() Then
                        ReDim current(names.Count - 1)
                        For i As Integer = 0 To names.Count - 1
                            current(i) = Typed(i, r(i))
                        Next
                    End If
                End Using
            End Using
        End Sub

        Private Sub RequireRows()
            If rows.Count = 0 Then Err.Raise(3021, "DAO.Recordset", "No current record.")
        End Sub

        Public Sub MoveFirst()
            Forget()
            RequireRows()
            MoveTo(0)
        End Sub

        Public Sub MoveLast()
            Forget()
            RequireRows()
            MoveTo(rows.Count - 1)
        End Sub

        Public Sub MoveNext()
            If deleted Then
                Forget()
                MoveTo(pos)
            Else
                If EOF Then Err.Raise(3021, "DAO.Recordset", "No current record.")
                MoveTo(pos + 1)
            End If
        End Sub

        ''' <summary>Compares a row's leading key columns with the keys; text without regard to case.</summary>
        Private Function CompareKey(ByVal key() As Object, ByVal keys() As Object) As Integer
            For k As Integer = 0 To keys.Length - 1
                Dim a As Object = key(k)
                Dim b As Object = Typed(keyCols(k), keys(k))
                Dim c As Integer
                If IsDBNull(a) Or IsDBNull(b) Then
                    c = If(IsDBNull(a), 0, 1) - If(IsDBNull(b), 0, 1)
                ElseIf TypeOf a Is String Then
                    c = String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
                Else
                    c = CDbl(a).CompareTo(CDbl(b))
                End If
                If c <> 0 Then Return c
            Next
            Return 0
        End Function

        ''' <summary>Finds the first row, in index order, whose leading index columns equal the keys.</summary>
        Public Sub Seek(ByVal Comparison As String, ByVal ParamArray Keys() As Object)
            If keyCols.Length = 0 Then Err.Raise(3251, "DAO.Recordset", "Operation is not supported for this type of object.")
            Forget()
            Dim lo As Integer = 0, hi As Integer = rows.Count
            While lo < hi
                Dim mid As Integer = (lo + hi) \ 2
                If CompareKey(rows(mid).Key, Keys) < 0 Then lo = mid + 1 Else hi = mid
            End While
            _NoMatch = lo >= rows.Count OrElse CompareKey(rows(lo).Key, Keys) <> 0
            If Not _NoMatch Then MoveTo(lo) Else mode = EditMode.None
        End Sub

        Public Sub AddNew()
            mode = EditMode.Add
            pending = defaults.ToArray()
        End Sub

        Public Sub Edit()
            If current Is Nothing Or deleted Then Err.Raise(3021, "DAO.Recordset", "No current record.")
            mode = EditMode.Edit
            pending = CType(current.Clone(), Object())
        End Sub

        ''' <summary>Writes the pending record: an AddNew inserts it, an Edit rewrites the current record. The current record stays.</summary>
        Public Sub Update(Optional ByVal UpdateType As Integer = 1, Optional ByVal Force As Boolean = False)
            Dim sql As String
            If mode = EditMode.Add Then
                Dim cols As String = "", marks As String = ""
                For i As Integer = 0 To names.Count - 1
                    cols &= If(i > 0, ", ", "") & Quote(names(i))
                    marks &= If(i > 0, ", ", "") & "@p" & i
                Next
                sql = "INSERT INTO " & Quote(table) & " (" & cols & ") VALUES (" & marks & ")"
                db.Run(sql, pending)
                Dim row As New Row
                Using cmd As SqliteCommand = db.Command("SELECT last_insert_rowid()")
                    row.Id = Convert.ToInt64(cmd.ExecuteScalar())
                End Using
                ReDim row.Key(keyCols.Length - 1)
                For k As Integer = 0 To keyCols.Length - 1
                    row.Key(k) = pending(keyCols(k))
                Next
                Dim atEnd As Boolean = EOF
                Dim at As Integer = rows.Count
                If keyCols.Length > 0 Then
                    at = 0
                    While at < rows.Count AndAlso CompareKey(rows(at).Key, row.Key) <= 0
                        at += 1
                    End While
                End If
                rows.Insert(at, row)
                If atEnd Then
                    pos = rows.Count
                ElseIf at <= pos Then
                    pos += 1
                End If
            ElseIf mode = EditMode.Edit Then
                sql = "UPDATE " & Quote(table) & " SET "
                Dim values As New List(Of Object)
                For i As Integer = 0 To names.Count - 1
                    sql &= If(i > 0, ", ", "") & Quote(names(i)) & " = @p" & i
                    values.Add(pending(i))
                Next
                values.Add(rows(pos).Id)
                db.Run(sql & " WHERE rowid = @p" & names.Count, values.ToArray())
                current = pending
                For k As Integer = 0 To keyCols.Length - 1
                    rows(pos).Key(k) = pending(keyCols(k))
                Next
            Else
                Err.Raise(3020, "DAO.Recordset", "Update or CancelUpdate without AddNew or Edit.")
            End If
            mode = EditMode.None
        End Sub

        ''' <summary>Deletes the current record; it stays current, with no values, until the next move.</summary>
        Public Sub Delete()
            If current Is Nothing Or deleted Then Err.Raise(3021, "DAO.Recordset", "No current record.")
            db.Run("DELETE FROM " & Quote(table) & " WHERE rowid = @p0", rows(pos).Id)
            deleted = True
            mode = EditMode.None
        End Sub

        Public Sub Close()
            rows.Clear()
            current = Nothing
            mode = EditMode.None
        End Sub
    End Class
End Namespace
