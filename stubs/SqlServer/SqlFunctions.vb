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

    Private ReadOnly likeCache As New Dictionary(Of String, Regex)

    Public Sub Register(ByVal c As SqliteConnection)
        c.CreateCollation("CI", Function(a As String, b As String) CompareCI(a, b))
        c.CreateFunction("ts_cast", Function(v As Object, dn As String, dl As Long, ds As Long, sn As String, ss As Long, st As Long) Guard(Function() Conv.Cast(v, New TypeInfo(sn, 0, 0, CInt(ss)), New TypeInfo(dn, CInt(dl), 0, CInt(ds)), CInt(st))), True)
        c.CreateFunction("ts_getdate", Function() CObj(FormatStored(Date.Now)), False)
        c.CreateFunction("ts_getutcdate", Function() CObj(FormatStored(Date.UtcNow)), False)
        c.CreateFunction("ts_datediff", Function(u As String, a As Object, b As Object) Guard(Function() DateDiff(u, a, b)), True)
        c.CreateFunction("ts_dateadd", Function(u As String, n As Object, d As Object) Guard(Function() DateAdd(u, n, d)), True)
        c.CreateFunction("ts_datepart", Function(u As String, d As Object) Guard(Function() DatePart(u, d)), True)
        c.CreateFunction("ts_len", Function(s As Object) If(IsNull(s), DBNull.Value, CObj(CLng(Convert.ToString(s, Inv).TrimEnd(" "c).Length))), True)
        c.CreateFunction("ts_upper", Function(s As Object) If(IsNull(s), DBNull.Value, CObj(Convert.ToString(s, Inv).ToUpperInvariant())), True)
        c.CreateFunction("ts_lower", Function(s As Object) If(IsNull(s), DBNull.Value, CObj(Convert.ToString(s, Inv).ToLowerInvariant())), True)
        c.CreateFunction("ts_left", Function(s As Object, n As Object) SubText(s, n, True), True)
        c.CreateFunction("ts_right", Function(s As Object, n As Object) SubText(s, n, False), True)
        c.CreateFunction("ts_replace", Function(s As Object, a As Object, b As Object) ReplaceText(s, a, b), True)
        c.CreateFunction("ts_charindex", Function(f As Object, s As Object) CharIndex(f, s, 1L), True)
        c.CreateFunction("ts_charindex", Function(f As Object, s As Object, start As Object) CharIndex(f, s, start), True)
        c.CreateFunction("ts_floor", Function(v As Object) RoundWith(v, AddressOf Math.Floor), True)
        c.CreateFunction("ts_ceiling", Function(v As Object) RoundWith(v, AddressOf Math.Ceiling), True)
        c.CreateFunction("like", Function(p As Object, v As Object) Like3(p, v, Nothing), True)
        c.CreateFunction("like", Function(p As Object, v As Object, e As Object) Like3(p, v, e), True)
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
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return New Date(1900, 1, 1).AddDays(Convert.ToDouble(v))
        Return ParseStored(CStr(v))
    End Function

    Private Function Unit(ByVal u As String) As String
        Select Case u.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "year"
            Case "quarter", "qq", "q" : Return "quarter"
            Case "month", "mm", "m" : Return "month"
            Case "dayofyear", "dy", "y" : Return "dayofyear"
            Case "day", "dd", "d" : Return "day"
            Case "week", "wk", "ww" : Return "week"
            Case "weekday", "dw", "w" : Return "weekday"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "millisecond", "ms" : Return "millisecond"
        End Select
        Throw New TsqlError(155, "'" & u & "' is not a recognized datediff option.")
    End Function

    Private Function DateDiff(ByVal u As String, ByVal a As Object, ByVal b As Object) As Object
        If IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        Dim x As Date = ToDate(a), y As Date = ToDate(b)
        Select Case Unit(u)
            Case "year" : Return CLng(y.Year - x.Year)
            Case "quarter" : Return CLng((y.Year * 4 + (y.Month - 1) \ 3) - (x.Year * 4 + (x.Month - 1) \ 3))
            Case "month" : Return CLng((y.Year * 12 + y.Month) - (x.Year * 12 + x.Month))
            Case "day", "dayofyear", "weekday" : Return CLng((y.Date - x.Date).TotalDays)
            Case "week"
                Dim sunday As New Date(1899, 12, 31)
                Return CLng(Math.Floor((y.Date - sunday).TotalDays / 7) - Math.Floor((x.Date - sunday).TotalDays / 7))
            Case "hour" : Return y.Ticks \ TimeSpan.TicksPerHour - x.Ticks \ TimeSpan.TicksPerHour
            Case "minute" : Return y.Ticks \ TimeSpan.TicksPerMinute - x.Ticks \ TimeSpan.TicksPerMinute
            Case "second" : Return y.Ticks \ TimeSpan.TicksPerSecond - x.Ticks \ TimeSpan.TicksPerSecond
        End Select
        Return y.Ticks \ TimeSpan.TicksPerMillisecond - x.Ticks \ TimeSpan.TicksPerMillisecond
    End Function

    Private Function DateAdd(ByVal u As String, ByVal n As Object, ByVal d As Object) As Object
        If IsNull(n) OrElse IsNull(d) Then Return DBNull.Value
        Dim x As Date = ToDate(d)
        Dim k As Integer = CInt(Math.Truncate(Convert.ToDouble(n, Inv)))
        Select Case Unit(u)
            Case "year" : x = x.AddYears(k)
            Case "quarter" : x = x.AddMonths(3 * k)
            Case "month" : x = x.AddMonths(k)
            Case "day", "dayofyear", "weekday" : x = x.AddDays(k)
            Case "week" : x = x.AddDays(7 * k)
            Case "hour" : x = x.AddHours(k)
            Case "minute" : x = x.AddMinutes(k)
            Case "second" : x = x.AddSeconds(k)
            Case Else : x = x.AddMilliseconds(k)
        End Select
        Return FormatStored(x)
    End Function

    Private Function DatePart(ByVal u As String, ByVal d As Object) As Object
        If IsNull(d) Then Return DBNull.Value
        Dim x As Date = ToDate(d)
        Select Case Unit(u)
            Case "year" : Return CLng(x.Year)
            Case "quarter" : Return CLng((x.Month - 1) \ 3 + 1)
            Case "month" : Return CLng(x.Month)
            Case "dayofyear" : Return CLng(x.DayOfYear)
            Case "day" : Return CLng(x.Day)
            Case "week" : Return CLng((x.DayOfYear + CInt(New Date(x.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            Case "weekday" : Return CLng(CInt(x.DayOfWeek) + 1)
            Case "hour" : Return CLng(x.Hour)
            Case "minute" : Return CLng(x.Minute)
            Case "second" : Return CLng(x.Second)
        End Select
        Return CLng(x.Millisecond)
    End Function

    Private Function SubText(ByVal s As Object, ByVal n As Object, ByVal fromLeft As Boolean) As Object
        If IsNull(s) OrElse IsNull(n) Then Return DBNull.Value
        Dim text As String = Convert.ToString(s, Inv)
        Dim k As Integer = Math.Max(0, Math.Min(text.Length, CInt(Convert.ToInt64(n, Inv))))
        Return If(fromLeft, text.Substring(0, k), text.Substring(text.Length - k))
    End Function

    Private Function ReplaceText(ByVal s As Object, ByVal a As Object, ByVal b As Object) As Object
        If IsNull(s) OrElse IsNull(a) OrElse IsNull(b) Then Return DBNull.Value
        Dim find As String = Convert.ToString(a, Inv)
        If find.Length = 0 Then Return Convert.ToString(s, Inv)
        Dim replacement As String = Convert.ToString(b, Inv)
        Return Regex.Replace(Convert.ToString(s, Inv), Regex.Escape(find), Function(m As Match) replacement, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
    End Function

    Private Function CharIndex(ByVal f As Object, ByVal s As Object, ByVal start As Object) As Object
        If IsNull(f) OrElse IsNull(s) Then Return DBNull.Value
        Dim text As String = Convert.ToString(s, Inv)
        Dim from As Integer = If(IsNull(start), 0, Math.Max(0, CInt(Convert.ToInt64(start, Inv)) - 1))
        If from > text.Length Then Return 0L
        Return CLng(text.IndexOf(Convert.ToString(f, Inv), from, StringComparison.OrdinalIgnoreCase) + 1)
    End Function

    Private Function RoundWith(ByVal v As Object, ByVal f As Func(Of Double, Double)) As Object
        If IsNull(v) Then Return DBNull.Value
        If TypeOf v Is Long Then Return v
        Return f(Convert.ToDouble(v, Inv))
    End Function

    ''' <summary>T-SQL LIKE: % _ [set] [^set], case ignored. SQLite calls like(pattern, value[, escape]).</summary>
    Private Function Like3(ByVal p As Object, ByVal v As Object, ByVal e As Object) As Object
        If IsNull(p) OrElse IsNull(v) Then Return DBNull.Value
        Dim pattern As String = Convert.ToString(p, Inv)
        Dim escape As String = If(IsNull(e), "", Convert.ToString(e, Inv))
        Dim key As String = escape & ChrW(0) & pattern
        Dim rx As Regex = Nothing
        SyncLock likeCache
            If Not likeCache.TryGetValue(key, rx) Then
                Dim sb As New StringBuilder("^")
                Dim i As Integer = 0
                While i < pattern.Length
                    Dim ch As Char = pattern(i)
                    If escape.Length > 0 AndAlso ch = escape(0) AndAlso i + 1 < pattern.Length Then
                        sb.Append(Regex.Escape(pattern(i + 1).ToString()))
                        i += 1
                    ElseIf ch = "%"c Then
                        sb.Append(".*")
                    ElseIf ch = "_"c Then
                        sb.Append(".")
                    ElseIf ch = "["c AndAlso pattern.IndexOf("]"c, i + 1) > i Then
                        Dim close As Integer = pattern.IndexOf("]"c, i + 1)
                        Dim inner As String = pattern.Substring(i + 1, close - i - 1)
                        Dim negate As Boolean = inner.StartsWith("^")
                        If negate Then inner = inner.Substring(1)
                        sb.Append("[").Append(If(negate, "^", "")).Append(inner.Replace("\", "\\").Replace("[", "\[")).Append("]")
                        i = close
                    Else
                        sb.Append(Regex.Escape(ch.ToString()))
                    End If
                    i += 1
                End While
                sb.Append("$")
                rx = New Regex(sb.ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
                likeCache(key) = rx
            End If
        End SyncLock
        Return If(rx.IsMatch(Convert.ToString(v, Inv)), 1L, 0L)
    End Function
End Module
