' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' One database of the stand-in: a SQLite file with the catalog of declared column types and the
' stored procedures in two tables of its own (__columns, __procs).

Friend Class ColumnDef
    Public Name As String
    ''' <summary>How SQL generated for SQLite names the column (a quoted name or a derived-table alias).</summary>
    Public SqlName As String
    Public Type As TypeInfo
    Public Nullable As Boolean = True
    Public Identity As Boolean
End Class

Friend Class TableInfo
    Public Name As String
    Public Columns As New List(Of ColumnDef)
    Public HasPrimaryKey As Boolean

    Public Function FindColumn(ByVal name As String) As ColumnDef
        For Each c As ColumnDef In Columns
            If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function

    Public ReadOnly Property HasIdentity() As Boolean
        Get
            For Each c As ColumnDef In Columns
                If c.Identity Then Return True
            Next
            Return False
        End Get
    End Property
End Class

Friend Class ProcInfo
    Public Name As String
    Public Text As String
    Private mBody As ProcedureStatementBody

    ''' <summary>The parsed CREATE PROCEDURE, parsed at its first call.</summary>
    Public ReadOnly Property Body() As ProcedureStatementBody
        Get
            If mBody Is Nothing Then
                Dim script As TSqlScript = SqlParsing.Parse(Text)
                mBody = DirectCast(script.Batches(0).Statements(0), ProcedureStatementBody)
            End If
            Return mBody
        End Get
    End Property
End Class

Friend Class DbFile
    Public ReadOnly Name As String
    Public ReadOnly Path As String
    Private mConn As SqliteConnection
    Public ReadOnly Tables As New Dictionary(Of String, TableInfo)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Procs As New Dictionary(Of String, ProcInfo)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal name As String, ByVal path As String)
        Me.Name = name
        Me.Path = path
    End Sub

    Public Shared Function ConnectionString(ByVal path As String) As String
        Dim b As New SqliteConnectionStringBuilder
        b.DataSource = path
        b.Pooling = False
        Return b.ToString()
    End Function

    Public ReadOnly Property Conn() As SqliteConnection
        Get
            If mConn Is Nothing Then Open()
            Return mConn
        End Get
    End Property

    ''' <summary>Opens the file (creating it with the catalog tables) and loads the catalog.</summary>
    Public Sub Open()
        If mConn IsNot Nothing Then Return
        mConn = New SqliteConnection(ConnectionString(Path))
        mConn.Open()
        SqlFunctions.Register(mConn)
        Execute("PRAGMA journal_mode=WAL")
        Execute("PRAGMA synchronous=NORMAL")
        Execute("CREATE TABLE IF NOT EXISTS __columns (tbl TEXT NOT NULL, ord INTEGER NOT NULL, name TEXT NOT NULL, type TEXT NOT NULL, length INTEGER, prec INTEGER, scale INTEGER, nullable INTEGER, ident INTEGER, pk INTEGER, PRIMARY KEY (tbl, ord))")
        Execute("CREATE TABLE IF NOT EXISTS __procs (name TEXT NOT NULL PRIMARY KEY, definition TEXT NOT NULL)")
        LoadCatalog()
    End Sub

    Public Sub Close()
        If mConn IsNot Nothing Then
            mConn.Close()
            mConn.Dispose()
            mConn = Nothing
        End If
    End Sub

    Public Sub LoadCatalog()
        Tables.Clear()
        Procs.Clear()
        For Each r As Object() In Rows("SELECT tbl, name, type, length, prec, scale, nullable, ident, pk FROM __columns ORDER BY tbl, ord", Nothing)
            Dim t As TableInfo = Nothing
            If Not Tables.TryGetValue(CStr(r(0)), t) Then
                t = New TableInfo With {.Name = CStr(r(0))}
                Tables.Add(t.Name, t)
            End If
            Dim c As New ColumnDef With {.Name = CStr(r(1)), .Type = New TypeInfo(CStr(r(2)), CInt(r(3)), CInt(r(4)), CInt(r(5))),
                .Nullable = CLng(r(6)) <> 0, .Identity = CLng(r(7)) <> 0}
            c.SqlName = Quote(c.Name)
            If CLng(r(8)) <> 0 Then t.HasPrimaryKey = True
            t.Columns.Add(c)
        Next
        For Each r As Object() In Rows("SELECT name, definition FROM __procs", Nothing)
            Procs(CStr(r(0))) = New ProcInfo With {.Name = CStr(r(0)), .Text = CStr(r(1))}
        Next
    End Sub

    Public Function FindTable(ByVal name As String) As TableInfo
        Dim t As TableInfo = Nothing
        If Conn IsNot Nothing AndAlso Tables.TryGetValue(name, t) Then Return t
        Return Nothing
    End Function

    Public Function FindProc(ByVal name As String) As ProcInfo
        Dim p As ProcInfo = Nothing
        If Conn IsNot Nothing AndAlso Procs.TryGetValue(name, p) Then Return p
        Return Nothing
    End Function

    Public Shared Function Quote(ByVal name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Function Command(ByVal sql As String, ByVal params As Dictionary(Of String, Object)) As SqliteCommand
        Dim cmd As SqliteCommand = Conn.CreateCommand()
        cmd.CommandText = sql
        If params IsNot Nothing Then
            For Each p As KeyValuePair(Of String, Object) In params
                cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
            Next
        End If
        Return cmd
    End Function

    Public Function Execute(ByVal sql As String, Optional ByVal params As Dictionary(Of String, Object) = Nothing) As Integer
        Using cmd As SqliteCommand = Command(sql, params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>All rows of a query, each as its column values in storage form.</summary>
    Public Function Rows(ByVal sql As String, ByVal params As Dictionary(Of String, Object)) As List(Of Object())
        Dim result As New List(Of Object())
        Using cmd As SqliteCommand = Command(sql, params)
            Using r As SqliteDataReader = cmd.ExecuteReader()
                While r.Read()
                    Dim values(r.FieldCount - 1) As Object
                    r.GetValues(values)
                    result.Add(values)
                End While
            End Using
        End Using
        Return result
    End Function

    Public Function Scalar(ByVal sql As String, Optional ByVal params As Dictionary(Of String, Object) = Nothing) As Object
        Using cmd As SqliteCommand = Command(sql, params)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Size of the data file in 8 KB pages.</summary>
    Public Function DataPages() As Integer
        Dim bytes As Long = CLng(Scalar("PRAGMA page_count")) * CLng(Scalar("PRAGMA page_size"))
        ' SQL Server counts 8 KB pages, while SQLite's page size may differ. The file's bytes are
        ' therefore rounded up to 8 KB units and never reported below 1: 3 pages of 4096 bytes
        ' make 12288 bytes, and (12288 + 8191) \ 8192 gives 2.
        Return CInt(Math.Max(1L, (bytes + 8191L) \ 8192L))
    End Function

    ''' <summary>Size of the log (the SQLite write-ahead log) in 8 KB pages.</summary>
    Public Function LogPages() As Integer
        Return Pages(Path & "-wal")
    End Function

    Private Shared Function Pages(ByVal file As String) As Integer
        Dim info As New FileInfo(file)
        ' A missing write-ahead log file still counts as one page rather than zero.
        If Not info.Exists Then Return 1
        Return CInt(Math.Max(1L, (info.Length + 8191L) \ 8192L))
    End Function

    ''' <summary>Writes the log back into the data file and empties it.</summary>
    Public Sub TruncateLog()
        ' SQLite's TRUNCATE checkpoint cuts the write-ahead log file to zero bytes, so LogPages
        ' then gives 1. SQL Server's log truncation frees space inside the log without shrinking
        ' its file.
        Execute("PRAGMA wal_checkpoint(TRUNCATE)")
    End Sub

    Public Sub SaveTable(ByVal t As TableInfo, ByVal pkColumns As List(Of String))
        For i As Integer = 0 To t.Columns.Count - 1
            Dim c As ColumnDef = t.Columns(i)
            Dim p As New Dictionary(Of String, Object) From {
                {"@t", t.Name}, {"@o", i}, {"@n", c.Name}, {"@ty", c.Type.Name}, {"@l", c.Type.Length}, {"@p", c.Type.Precision}, {"@s", c.Type.Scale},
                {"@nu", If(c.Nullable, 1, 0)}, {"@i", If(c.Identity, 1, 0)},
                {"@pk", If(pkColumns.Contains(c.Name, StringComparer.OrdinalIgnoreCase), 1, 0)}}
            Execute("INSERT INTO __columns (tbl, ord, name, type, length, prec, scale, nullable, ident, pk) VALUES (@t, @o, @n, @ty, @l, @p, @s, @nu, @i, @pk)", p)
        Next
        Tables(t.Name) = t
    End Sub

    Public Sub DropTable(ByVal t As TableInfo)
        Execute("DROP TABLE " & Quote(t.Name))
        Execute("DELETE FROM __columns WHERE tbl = @t", New Dictionary(Of String, Object) From {{"@t", t.Name}})
        Tables.Remove(t.Name)
    End Sub

    Public Sub SaveProc(ByVal name As String, ByVal text As String)
        Execute("INSERT INTO __procs (name, definition) VALUES (@n, @d)", New Dictionary(Of String, Object) From {{"@n", name}, {"@d", text}})
        Procs(name) = New ProcInfo With {.Name = name, .Text = text}
    End Sub
End Class
