' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' The T-SQL parser, and the functions and collation the SQL generated for SQLite calls.

Friend Module SqlParsing
    Private ReadOnly cache As New Dictionary(Of String, TSqlScript)

    ''' <summary>Parses a batch; a syntax error becomes error 102 and nothing of the batch runs.</summary>
    Public Function Parse(ByVal text As String) As TSqlScript
        Dim script As TSqlScript = Nothing
        SyncLock cache
            If cache.TryGetValue(text, script) Then Return script
        End SyncLock
        Dim parser As New TSql170Parser(True)
        Dim errors As IList(Of ParseError) = Nothing
        Dim fragment As TSqlFragment = parser.Parse(New StringReader(text), errors)
        If errors IsNot Nothing AndAlso errors.Count > 0 Then
            Dim e As ParseError = errors(0)
            Dim message As String = e.Message
            If Not message.StartsWith("Incorrect syntax", StringComparison.Ordinal) Then message = "Incorrect syntax near '" & NearToken(text, e.Offset) & "'."
            Throw New TsqlError(102, message, 15, 1) With {.LineNumber = e.Line}
        End If
        script = DirectCast(fragment, TSqlScript)
        SyncLock cache
            If cache.Count > 2000 Then cache.Clear()
            cache(text) = script
        End SyncLock
        Return script
    End Function

    Private Function NearToken(ByVal text As String, ByVal offset As Integer) As String
        If offset < 0 OrElse offset >= text.Length Then Return ""
        Dim m As Match = Regex.Match(text.Substring(offset), "^\s*(\S+)")
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

    ''' <summary>The source text of a fragment, token by token.</summary>
    Public Function FragmentText(ByVal f As TSqlFragment) As String
        Dim sb As New StringBuilder
        For i As Integer = f.FirstTokenIndex To f.LastTokenIndex
            sb.Append(f.ScriptTokenStream(i).Text)
        Next
        Return sb.ToString()
    End Function
End Module

Friend Module SqlFunctions
    ''' <summary>A T-SQL error raised inside a function SQLite called; SQLite only passes its text on.</summary>
    <ThreadStatic> Public PendingError As TsqlError

    Public Sub Register(ByVal c As SqliteConnection)
        c.CreateCollation("CI", Function(a As String, b As String) CompareCI(a, b))
        c.CreateFunction("ts_cast", Function(v As Object, dn As String, dl As Long, ds As Long, sn As String, ss As Long) Guard(Function() Conv.Cast(v, New TypeInfo(sn, 0, 0, CInt(ss)), New TypeInfo(dn, CInt(dl), 0, CInt(ds)))), True)
        c.CreateFunction("ts_getdate", Function() CObj(FormatStored(Date.Now)), False)
        c.CreateFunction("ts_datediff", Function(u As String, a As Object, b As Object) Guard(Function() DateDiff(u, a, b)), True)
    End Sub

    Private Function Guard(ByVal f As Func(Of Object)) As Object
        Try
            Return f()
        Catch ex As TsqlError
            PendingError = ex
            Throw
        End Try
    End Function

    ''' <summary>Arabic_CI_AS-like comparison: case ignored (also outside ASCII), trailing spaces ignored.</summary>
    Public Function CompareCI(ByVal a As String, ByVal b As String) As Integer
        Return String.Compare(a.TrimEnd(" "c), b.TrimEnd(" "c), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function ToDate(ByVal v As Object) As Date
        Return ParseStored(CStr(v))
    End Function

    Private Function Unit(ByVal u As String) As String
        Select Case u.ToLowerInvariant()
            Case "minute", "mi", "n" : Return "minute"
        End Select
        ' Every unit other than minute raises error 155 in this stub, unlike SQL Server, whose
        ' DATEDIFF also accepts year, quarter, month, day, week, hour, second, millisecond and
        ' others.
        Throw New TsqlError(155, "'" & u & "' is not a recognized datediff option.")
    End Function

    Private Function DateDiff(ByVal u As String, ByVal a As Object, ByVal b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        Dim x As Date = ToDate(a), y As Date = ToDate(b)
        Unit(u)
        Return y.Ticks \ TimeSpan.TicksPerMinute - x.Ticks \ TimeSpan.TicksPerMinute
    End Function
End Module
