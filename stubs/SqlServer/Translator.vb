' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' Turns the parsed T-SQL of one statement into SQL for SQLite, typing every expression as SQL
' Server would. Variables become SQLite parameters holding their current values.

''' <summary>A translated expression: SQLite text and the SQL Server type of its value.</summary>
Friend Class TExpr
    Public Sql As String
    Public Type As TypeInfo
    Public Nullable As Boolean = True
    Public IsNullLiteral As Boolean

    Public Sub New(ByVal sql As String, ByVal type As TypeInfo, Optional ByVal nullable As Boolean = True)
        Me.Sql = sql
        Me.Type = type
        Me.Nullable = nullable
    End Sub
End Class

Friend Class OutColumn
    Public Name As String
    Public Type As TypeInfo
    Public Nullable As Boolean = True
    ''' <summary>SELECT @v = ...: the variable the column is assigned to.</summary>
    Public Variable As String
End Class

Friend Class QueryOut
    Public Sql As String
    Public Columns As New List(Of OutColumn)
End Class

''' <summary>A table or derived table of a FROM clause.</summary>
Friend Class SourceInfo
    Public ExposedName As String
    ''' <summary>The qualifier the generated SQL uses for its columns.</summary>
    Public Qualifier As String
    Public Columns As List(Of ColumnDef)
End Class

Friend Class QueryScope
    Public ReadOnly Parent As QueryScope
    Public ReadOnly Sources As New List(Of SourceInfo)

    Public Sub New(ByVal parent As QueryScope)
        Me.Parent = parent
    End Sub
End Class

Friend Class Translator
    Private ReadOnly sess As Session
    Private ReadOnly vars As Scope
    Public ReadOnly Params As New Dictionary(Of String, Object)
    Private ReadOnly varParams As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private aliasCount As Integer

    Public Sub New(ByVal sess As Session, ByVal vars As Scope)
        Me.sess = sess
        Me.vars = vars
    End Sub

    Private ReadOnly Property Db() As DbFile
        Get
            Return sess.CurrentDb
        End Get
    End Property

    Public Shared Function Unsupported(ByVal what As String) As TsqlError
        ' Any construct this translator does not handle fails with error 50000, while SQL Server
        ' would run the statement.
        Return New TsqlError(50000, "The SQL Server stand-in does not support " & what & ".")
    End Function

    Public Function Param(ByVal value As Object) As String
        Dim name As String = "@p" & Params.Count.ToString(Inv)
        Params.Add(name, If(value, DBNull.Value))
        Return name
    End Function

    Private Function Quote(ByVal name As String) As String
        Return DbFile.Quote(name)
    End Function

    Private Shared Function Literal(ByVal s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ' ----------------------------------------------------------------------------------------
    ' Queries
    ' ----------------------------------------------------------------------------------------

    Public Function Query(ByVal qe As QueryExpression, ByVal parent As QueryScope) As QueryOut
        If TypeOf qe Is QuerySpecification Then Return Spec(DirectCast(qe, QuerySpecification), parent)
        Throw Unsupported(qe.GetType().Name)
    End Function

    Private Function Spec(ByVal q As QuerySpecification, ByVal parent As QueryScope) As QueryOut
        Dim qs As New QueryScope(parent)
        Dim sql As New StringBuilder("SELECT ")
        Dim fromSql As String = Nothing
        If q.FromClause IsNot Nothing Then
            Dim parts As New List(Of String)
            For Each t As TableReference In q.FromClause.TableReferences
                parts.Add(TableRef(t, qs))
            Next
            fromSql = String.Join(", ", parts)
        End If
        Dim out As New QueryOut
        Dim items As New List(Of String)
        For Each el As SelectElement In q.SelectElements
            If TypeOf el Is SelectStarExpression Then
                Dim star As SelectStarExpression = DirectCast(el, SelectStarExpression)
                If qs.Sources.Count = 0 Then Throw New TsqlError(263, "Must specify table to select from.")
                Dim qualifier As String = Nothing
                If star.Qualifier IsNot Nothing Then qualifier = star.Qualifier.Identifiers(star.Qualifier.Identifiers.Count - 1).Value
                Dim matched As Boolean = False
                For Each src As SourceInfo In qs.Sources
                    If qualifier IsNot Nothing AndAlso Not String.Equals(src.ExposedName, qualifier, StringComparison.OrdinalIgnoreCase) Then Continue For
                    matched = True
                    For Each c As ColumnDef In src.Columns
                        items.Add(src.Qualifier & "." & c.SqlName)
                        out.Columns.Add(New OutColumn With {.Name = c.Name, .Type = c.Type, .Nullable = c.Nullable})
                    Next
                Next
                If Not matched Then Throw New TsqlError(107, "The column prefix '" & qualifier & "' does not match with a table name or alias name used in the query.")
            ElseIf TypeOf el Is SelectScalarExpression Then
                Dim se As SelectScalarExpression = DirectCast(el, SelectScalarExpression)
                Dim te As TExpr = Expr(se.Expression, qs)
                Dim name As String = ""
                If se.ColumnName IsNot Nothing Then
                    name = se.ColumnName.Value
                ElseIf TypeOf se.Expression Is ColumnReferenceExpression AndAlso DirectCast(se.Expression, ColumnReferenceExpression).MultiPartIdentifier IsNot Nothing Then
                    Dim ids As IList(Of Identifier) = DirectCast(se.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers
                    name = ids(ids.Count - 1).Value
                End If
                items.Add(te.Sql)
                out.Columns.Add(New OutColumn With {.Name = name, .Type = te.Type, .Nullable = te.Nullable})
            ElseIf TypeOf el Is SelectSetVariable Then
                Dim sv As SelectSetVariable = DirectCast(el, SelectSetVariable)
                Dim te As TExpr = Expr(sv.Expression, qs)
                items.Add(te.Sql)
                out.Columns.Add(New OutColumn With {.Name = "", .Type = te.Type, .Variable = sv.Variable.Name})
            Else
                Throw Unsupported(el.GetType().Name)
            End If
        Next
        For i As Integer = 0 To items.Count - 1
            If i > 0 Then sql.Append(", ")
            sql.Append(items(i)).Append(" AS c").Append(i.ToString(Inv))
        Next
        If fromSql IsNot Nothing Then sql.Append(" FROM ").Append(fromSql)
        If q.WhereClause IsNot Nothing Then sql.Append(" WHERE ").Append(Bool(q.WhereClause.SearchCondition, qs))
        If q.GroupByClause IsNot Nothing Then
            Dim groups As New List(Of String)
            For Each g As GroupingSpecification In q.GroupByClause.GroupingSpecifications
                If Not TypeOf g Is ExpressionGroupingSpecification Then Throw Unsupported(g.GetType().Name)
                Dim te As TExpr = Expr(DirectCast(g, ExpressionGroupingSpecification).Expression, qs)
                groups.Add(If(te.Type.IsString, "(" & te.Sql & ") COLLATE CI", te.Sql))
            Next
            sql.Append(" GROUP BY ").Append(String.Join(", ", groups))
        End If
        If q.OrderByClause IsNot Nothing Then sql.Append(OrderBy(q.OrderByClause, qs, out.Columns))
        ' Only the row count of TOP is used, while SQL Server also honours TOP ... PERCENT and
        ' WITH TIES.
        If q.TopRowFilter IsNot Nothing Then sql.Append(" LIMIT ").Append(Expr(q.TopRowFilter.Expression, qs).Sql)
        out.Sql = sql.ToString()
        Return out
    End Function

    ''' <summary>ORDER BY: a select-list alias refers to the output column.</summary>
    Private Function OrderBy(ByVal ob As OrderByClause, ByVal qs As QueryScope, ByVal columns As List(Of OutColumn)) As String
        Dim terms As New List(Of String)
        For Each o As ExpressionWithSortOrder In ob.OrderByElements
            Dim term As String = Nothing
            If TypeOf o.Expression Is ColumnReferenceExpression Then
                Dim cr As ColumnReferenceExpression = DirectCast(o.Expression, ColumnReferenceExpression)
                If cr.MultiPartIdentifier IsNot Nothing AndAlso cr.MultiPartIdentifier.Identifiers.Count = 1 Then
                    For i As Integer = 0 To columns.Count - 1
                        If String.Equals(columns(i).Name, cr.MultiPartIdentifier.Identifiers(0).Value, StringComparison.OrdinalIgnoreCase) Then
                            term = (i + 1).ToString(Inv)
                            Exit For
                        End If
                    Next
                End If
            End If
            If term Is Nothing Then
                Dim te As TExpr = Expr(o.Expression, qs)
                term = If(te.Type.IsString, "(" & te.Sql & ") COLLATE CI", te.Sql)
            End If
            If o.SortOrder = SortOrder.Descending Then term &= " DESC"
            terms.Add(term)
        Next
        Return " ORDER BY " & String.Join(", ", terms)
    End Function

    Private Function NextAlias() As String
        aliasCount += 1
        Return "t" & aliasCount.ToString(Inv)
    End Function

    Private Function TableRef(ByVal t As TableReference, ByVal qs As QueryScope) As String
        If TypeOf t Is NamedTableReference Then
            Dim nt As NamedTableReference = DirectCast(t, NamedTableReference)
            Dim [alias] As String = NextAlias()
            Dim exposed As String = If(nt.Alias IsNot Nothing, nt.Alias.Value, nt.SchemaObject.BaseIdentifier.Value)
            ' Only the last part of the object name is looked up, so schema and database
            ' qualifiers are ignored, while SQL Server resolves the name in the schema and
            ' database it names.
            Dim table As TableInfo = Db.FindTable(nt.SchemaObject.BaseIdentifier.Value)
            If table Is Nothing Then
                If String.Equals(nt.SchemaObject.BaseIdentifier.Value, "sysfiles", StringComparison.OrdinalIgnoreCase) Then
                    qs.Sources.Add(New SourceInfo With {.ExposedName = exposed, .Qualifier = [alias], .Columns = SysFilesColumns()})
                    Return SysFilesSql() & " AS " & [alias]
                End If
                Throw New TsqlError(208, "Invalid object name '" & ObjectName(nt.SchemaObject) & "'.")
            End If
            qs.Sources.Add(New SourceInfo With {.ExposedName = exposed, .Qualifier = [alias], .Columns = table.Columns})
            Return Quote(table.Name) & " AS " & [alias]
        End If
        If TypeOf t Is QualifiedJoin Then
            Dim j As QualifiedJoin = DirectCast(t, QualifiedJoin)
            Dim l As String = TableRef(j.FirstTableReference, qs)
            Dim r As String = TableRef(j.SecondTableReference, qs)
            ' Every join type other than LEFT OUTER becomes an inner JOIN, so RIGHT and FULL OUTER
            ' joins give other rows than SQL Server would.
            Dim kind As String = If(j.QualifiedJoinType = QualifiedJoinType.LeftOuter, "LEFT JOIN", "JOIN")
            Return l & " " & kind & " " & r & " ON " & Bool(j.SearchCondition, qs)
        End If
        Throw Unsupported(t.GetType().Name)
    End Function

    Public Shared Function ObjectName(ByVal so As SchemaObjectName) As String
        Dim parts As New List(Of String)
        For Each id As Identifier In so.Identifiers
            parts.Add(id.Value)
        Next
        Return String.Join(".", parts)
    End Function

    ' sysfiles of the current database: the data file is the SQLite file, the log its write-ahead log.
    Private Function SysFilesColumns() As List(Of ColumnDef)
        Dim cols As New List(Of ColumnDef)
        Dim names As String() = {"fileid", "groupid", "size", "maxsize", "growth", "status", "perf", "name", "filename"}
        Dim types As TypeInfo() = {New TypeInfo("smallint"), New TypeInfo("smallint"), TypeInfo.Int, TypeInfo.Int, TypeInfo.Int, TypeInfo.Int, TypeInfo.Int, TypeInfo.SysName, New TypeInfo("nvarchar", 260)}
        For i As Integer = 0 To names.Length - 1
            cols.Add(New ColumnDef With {.Name = names(i), .SqlName = Quote(names(i)), .Type = types(i), .Nullable = (i = 8)})
        Next
        Return cols
    End Function

    Private Function SysFilesSql() As String
        Dim d As DbFile = Db
        ' The maxsize, growth, status and perf values are fixed numbers, while SQL Server reports
        ' the real settings of each file.
        Return "(SELECT 1 AS fileid, 1 AS groupid, " & d.DataPages().ToString(Inv) & " AS size, -1 AS maxsize, 10 AS growth, 2 AS status, 0 AS perf, " &
            Param(d.Name & "_Data") & " AS name, " & Param(d.Path) & " AS filename UNION ALL SELECT 2, 0, " & d.LogPages().ToString(Inv) & ", 268435456, 10, 66, 0, " &
            Param(d.Name & "_Log") & ", " & Param(d.Path & "-wal") & ")"
    End Function

    Private Function ResolveColumn(ByVal mpi As MultiPartIdentifier, ByVal qs As QueryScope) As TExpr
        Dim ids As IList(Of Identifier) = mpi.Identifiers
        Dim colName As String = ids(ids.Count - 1).Value
        Dim qualifier As String = If(ids.Count >= 2, ids(ids.Count - 2).Value, Nothing)
        Dim scope As QueryScope = qs
        Dim qualifierSeen As Boolean = False
        While scope IsNot Nothing
            Dim foundSrc As SourceInfo = Nothing
            Dim foundCol As ColumnDef = Nothing
            Dim count As Integer = 0
            For Each src As SourceInfo In scope.Sources
                If qualifier IsNot Nothing Then
                    If Not String.Equals(src.ExposedName, qualifier, StringComparison.OrdinalIgnoreCase) Then Continue For
                    qualifierSeen = True
                End If
                For Each c As ColumnDef In src.Columns
                    If String.Equals(c.Name, colName, StringComparison.OrdinalIgnoreCase) Then
                        count += 1
                        foundSrc = src
                        foundCol = c
                        Exit For
                    End If
                Next
            Next
            If count > 1 Then Throw New TsqlError(209, "Ambiguous column name '" & colName & "'.")
            If count = 1 Then Return New TExpr(foundSrc.Qualifier & "." & foundCol.SqlName, foundCol.Type, foundCol.Nullable)
            If qualifierSeen Then Exit While
            scope = scope.Parent
        End While
        If qualifier IsNot Nothing AndAlso Not qualifierSeen Then
            Dim parts As New List(Of String)
            For Each id As Identifier In ids
                parts.Add(id.Value)
            Next
            Throw New TsqlError(4104, "The multi-part identifier """ & String.Join(".", parts) & """ could not be bound.")
        End If
        Throw New TsqlError(207, "Invalid column name '" & colName & "'.")
    End Function

    ' ----------------------------------------------------------------------------------------
    ' Data modification
    ' ----------------------------------------------------------------------------------------

    Public Function TargetTable(ByVal t As TableReference) As TableInfo
        If Not TypeOf t Is NamedTableReference Then Throw Unsupported("this kind of target table")
        Dim so As SchemaObjectName = DirectCast(t, NamedTableReference).SchemaObject
        Dim table As TableInfo = Db.FindTable(so.BaseIdentifier.Value)
        If table Is Nothing Then Throw New TsqlError(208, "Invalid object name '" & ObjectName(so) & "'.")
        Return table
    End Function

    Public Function InsertSql(ByVal ins As InsertSpecification, ByVal table As TableInfo) As String
        Dim cols As New List(Of ColumnDef)
        Dim explicitList As Boolean = ins.Columns.Count > 0
        If explicitList Then
            For Each cr As ColumnReferenceExpression In ins.Columns
                Dim ids As IList(Of Identifier) = cr.MultiPartIdentifier.Identifiers
                Dim c As ColumnDef = table.FindColumn(ids(ids.Count - 1).Value)
                If c Is Nothing Then Throw New TsqlError(207, "Invalid column name '" & ids(ids.Count - 1).Value & "'.")
                cols.Add(c)
            Next
        Else
            For Each c As ColumnDef In table.Columns
                If Not c.Identity Then cols.Add(c)
            Next
        End If
        Dim names As New List(Of String)
        For Each c As ColumnDef In cols
            names.Add(c.SqlName)
        Next
        Dim head As String = "INSERT INTO " & Quote(table.Name) & " (" & String.Join(", ", names) & ")"
        ' INSERT ... SELECT and DEFAULT VALUES end in an invalid-cast exception here, while SQL
        ' Server accepts both.
        Dim vs As ValuesInsertSource = DirectCast(ins.InsertSource, ValuesInsertSource)
        Dim rows As New List(Of String)
        For Each rv As RowValue In vs.RowValues
            If rv.ColumnValues.Count <> cols.Count Then Throw New TsqlError(213, "Column name or number of supplied values does not match table definition.")
            Dim values As New List(Of String)
            For i As Integer = 0 To cols.Count - 1
                values.Add(CastTo(Expr(rv.ColumnValues(i), Nothing), cols(i).Type).Sql)
            Next
            rows.Add("(" & String.Join(", ", values) & ")")
        Next
        Return head & " VALUES " & String.Join(", ", rows)
    End Function

    Private Function SingleTableScope(ByVal table As TableInfo) As QueryScope
        Dim qs As New QueryScope(Nothing)
        qs.Sources.Add(New SourceInfo With {.ExposedName = table.Name, .Qualifier = Quote(table.Name), .Columns = table.Columns})
        Return qs
    End Function

    Private Function WhereSql(ByVal w As WhereClause, ByVal qs As QueryScope) As String
        If w Is Nothing Then Return ""
        Return " WHERE " & Bool(w.SearchCondition, qs)
    End Function

    Public Function UpdateSql(ByVal upd As UpdateSpecification, ByVal table As TableInfo) As String
        Dim qs As QueryScope = SingleTableScope(table)
        Dim sets As New List(Of String)
        For Each clause As SetClause In upd.SetClauses
            Dim asc As AssignmentSetClause = DirectCast(clause, AssignmentSetClause)
            Dim ids As IList(Of Identifier) = asc.Column.MultiPartIdentifier.Identifiers
            Dim c As ColumnDef = table.FindColumn(ids(ids.Count - 1).Value)
            If c Is Nothing Then Throw New TsqlError(207, "Invalid column name '" & ids(ids.Count - 1).Value & "'.")
            Dim value As String = CastTo(Expr(asc.NewValue, qs), c.Type).Sql
            sets.Add(c.SqlName & " = " & value)
        Next
        Return "UPDATE " & Quote(table.Name) & " SET " & String.Join(", ", sets) & WhereSql(upd.WhereClause, qs)
    End Function

    Public Function DeleteSql(ByVal del As DeleteSpecification, ByVal table As TableInfo) As String
        Return "DELETE FROM " & Quote(table.Name) & WhereSql(del.WhereClause, SingleTableScope(table))
    End Function

    ' ----------------------------------------------------------------------------------------
    ' Expressions
    ' ----------------------------------------------------------------------------------------

    Private Shared Function IsStringLike(ByVal t As TExpr) As Boolean
        Return t.IsNullLiteral OrElse t.Type.IsString
    End Function

    ''' <summary>CAST/CONVERT, and the implicit conversion of a value into a column or variable type.</summary>
    Public Function CastTo(ByVal te As TExpr, ByVal t As TypeInfo) As TExpr
        If te.IsNullLiteral Then Return New TExpr("NULL", t) With {.IsNullLiteral = True}
        If NoCastNeeded(te.Type, t) Then Return New TExpr(te.Sql, t, te.Nullable)
        Return New TExpr("ts_cast(" & te.Sql & ", '" & t.Name & "', " & t.Length.ToString(Inv) & ", " & t.Scale.ToString(Inv) & ", '" &
            te.Type.Name & "', " & te.Type.Scale.ToString(Inv) & ")", t, te.Nullable)
    End Function

    Private Shared Function NoCastNeeded(ByVal s As TypeInfo, ByVal d As TypeInfo) As Boolean
        If s.Name <> d.Name Then
            If s.IsInteger AndAlso d.IsInteger AndAlso d.Name <> "bit" AndAlso s.Rank <= d.Rank Then Return True
            If d.Name = "float" AndAlso s.Name = "real" Then Return True
            Return False
        End If
        If d.IsFixedString Then Return d.Length = s.Length
        If d.IsString Then Return d.Length = -1 OrElse (s.Length > 0 AndAlso s.Length <= d.Length)
        If d.IsExact Then Return d.Scale >= s.Scale
        Return True
    End Function

    ''' <summary>Converts one side when the two belong to different families (text, number, date),
    ''' to the type of higher precedence, as SQL Server does before comparing.</summary>
    Private Sub Unify(ByRef a As TExpr, ByRef b As TExpr)
        If a.IsNullLiteral OrElse b.IsNullLiteral Then Return
        If a.Type.IsString = b.Type.IsString AndAlso a.Type.IsDate = b.Type.IsDate Then Return
        Dim t As TypeInfo = TypeInfo.Higher(a.Type, b.Type)
        If t Is a.Type Then
            b = CastTo(b, t)
        Else
            a = CastTo(a, t)
        End If
    End Sub

    ''' <summary>Converts a branch of CASE to the result type when its family differs.</summary>
    Private Function ToFamily(ByVal te As TExpr, ByVal t As TypeInfo) As TExpr
        If te.IsNullLiteral Then Return te
        If te.Type.IsString = t.IsString AndAlso te.Type.IsDate = t.IsDate Then Return te
        Return CastTo(te, t)
    End Function

    Private Function CommonType(ByVal list As List(Of TExpr)) As TypeInfo
        Dim t As TypeInfo = Nothing
        For Each te As TExpr In list
            If te.IsNullLiteral Then Continue For
            t = If(t Is Nothing, te.Type, TypeInfo.Higher(t, te.Type))
        Next
        Return If(t, TypeInfo.Int)
    End Function

    Private Function Collated(ByVal te As TExpr) As String
        If te.Type.IsString Then Return "(" & te.Sql & ") COLLATE CI"
        Return te.Sql
    End Function

    Private Function VariableExpr(ByVal name As String) As TExpr
        Dim v As Variable = vars.Find(name)
        Dim p As String = Nothing
        If Not varParams.TryGetValue(name, p) Then
            p = Param(v.Value)
            varParams(name) = p
        End If
        Return New TExpr(p, v.Type)
    End Function

    Public Function Expr(ByVal e As ScalarExpression, ByVal qs As QueryScope) As TExpr
        Select Case True
            Case TypeOf e Is ColumnReferenceExpression
                Dim cr As ColumnReferenceExpression = DirectCast(e, ColumnReferenceExpression)
                If cr.ColumnType = ColumnType.Wildcard Then Return New TExpr("*", TypeInfo.Int)
                If cr.MultiPartIdentifier Is Nothing Then Throw Unsupported(cr.ColumnType.ToString())
                Return ResolveColumn(cr.MultiPartIdentifier, qs)
            Case TypeOf e Is IntegerLiteral
                Dim text As String = DirectCast(e, IntegerLiteral).Value
                Dim n As Long
                Long.TryParse(text, NumberStyles.None, Inv, n)
                ' Every integer literal is typed int here, and text that does not fit a Long
                ' silently becomes 0, while SQL Server types a literal beyond the int range as
                ' numeric.
                Return New TExpr(n.ToString(Inv), TypeInfo.Int, False)
            Case TypeOf e Is StringLiteral
                Dim s As String = DirectCast(e, StringLiteral).Value
                ' Every string literal is typed nvarchar here, while SQL Server types a plain
                ' '...' literal as varchar and only an N'...' literal as nvarchar.
                Return New TExpr(Literal(s), TypeInfo.NVarChar(Math.Max(1, s.Length)), False)
            Case TypeOf e Is NullLiteral
                Return New TExpr("NULL", TypeInfo.Int) With {.IsNullLiteral = True}
            Case TypeOf e Is VariableReference
                Return VariableExpr(DirectCast(e, VariableReference).Name)
            Case TypeOf e Is GlobalVariableExpression
                Return GlobalVariable(DirectCast(e, GlobalVariableExpression).Name)
            Case TypeOf e Is ParenthesisExpression
                Dim inner As TExpr = Expr(DirectCast(e, ParenthesisExpression).Expression, qs)
                Return New TExpr("(" & inner.Sql & ")", inner.Type, inner.Nullable) With {.IsNullLiteral = inner.IsNullLiteral}
            Case TypeOf e Is BinaryExpression
                Return Binary(DirectCast(e, BinaryExpression), qs)
            Case TypeOf e Is FunctionCall
                Return FunctionCall(DirectCast(e, FunctionCall), qs)
            Case TypeOf e Is CastCall
                Dim c As CastCall = DirectCast(e, CastCall)
                Return CastTo(Expr(c.Parameter, qs), TypeInfo.FromDataType(c.DataType, 30))
            Case TypeOf e Is ConvertCall
                Dim c As ConvertCall = DirectCast(e, ConvertCall)
                Return CastTo(Expr(c.Parameter, qs), TypeInfo.FromDataType(c.DataType, 30))
            Case TypeOf e Is SearchedCaseExpression
                Dim c As SearchedCaseExpression = DirectCast(e, SearchedCaseExpression)
                Dim branches As New List(Of TExpr)
                For Each w As SearchedWhenClause In c.WhenClauses
                    branches.Add(Expr(w.ThenExpression, qs))
                Next
                Dim elseExpr As TExpr = If(c.ElseExpression Is Nothing, Nothing, Expr(c.ElseExpression, qs))
                Dim all As New List(Of TExpr)(branches)
                If elseExpr IsNot Nothing Then all.Add(elseExpr)
                Dim t As TypeInfo = CommonType(all)
                Dim sql As New StringBuilder("CASE")
                For i As Integer = 0 To branches.Count - 1
                    sql.Append(" WHEN ").Append(Bool(c.WhenClauses(i).WhenExpression, qs)).Append(" THEN ").Append(ToFamily(branches(i), t).Sql)
                Next
                If elseExpr IsNot Nothing Then sql.Append(" ELSE ").Append(ToFamily(elseExpr, t).Sql)
                sql.Append(" END")
                Return New TExpr(sql.ToString(), t)
            Case TypeOf e Is ScalarSubquery
                Dim qo As QueryOut = Query(DirectCast(e, ScalarSubquery).QueryExpression, qs)
                If qo.Columns.Count <> 1 Then Throw New TsqlError(116, "Only one expression can be specified in the select list when the subquery is not introduced with EXISTS.")
                ' SQLite takes the first row when the subquery returns several, while SQL Server
                ' raises error 512 for a scalar subquery that returns more than one row.
                Return New TExpr("(" & qo.Sql & ")", qo.Columns(0).Type)
        End Select
        Throw Unsupported("the expression " & FragmentText(e))
    End Function

    Private Function GlobalVariable(ByVal name As String) As TExpr
        Select Case name.ToUpperInvariant()
            Case "@@IDENTITY" : Return New TExpr(Param(If(sess.LastIdentity, CObj(DBNull.Value))), TypeInfo.Identity)
        End Select
        ' Only @@IDENTITY is known here, so other system functions such as @@ROWCOUNT or @@ERROR
        ' raise error 137, which SQL Server does not.
        Throw New TsqlError(137, "Must declare the scalar variable """ & name & """.")
    End Function

    Private Function Binary(ByVal be As BinaryExpression, ByVal qs As QueryScope) As TExpr
        Dim a As TExpr = Expr(be.FirstExpression, qs)
        Dim b As TExpr = Expr(be.SecondExpression, qs)
        Select Case be.BinaryExpressionType
            Case BinaryExpressionType.Add
                If IsStringLike(a) AndAlso IsStringLike(b) AndAlso Not (a.IsNullLiteral AndAlso b.IsNullLiteral) Then
                    Dim ta As TypeInfo = If(a.IsNullLiteral, b.Type, a.Type)
                    Dim tb As TypeInfo = If(b.IsNullLiteral, a.Type, b.Type)
                    Dim unicode As Boolean = ta.IsUnicode OrElse tb.IsUnicode
                    Dim limit As Integer = If(unicode, 4000, 8000)
                    Dim len As Integer = If(ta.Length = -1 OrElse tb.Length = -1, -1, Math.Min(limit, ta.Length + tb.Length))
                    Return New TExpr("(" & a.Sql & " || " & b.Sql & ")", New TypeInfo(If(unicode, "nvarchar", "varchar"), len))
                End If
                Return Arith(a, "+", b)
            Case BinaryExpressionType.Multiply : Return Arith(a, "*", b)
            ' SQLite yields NULL on division by zero, while SQL Server raises a divide-by-zero
            ' error.
            Case BinaryExpressionType.Divide : Return Arith(a, "/", b)
        End Select
        ' Subtraction, modulo and the bitwise operators are rejected here, while SQL Server
        ' supports them.
        Throw Unsupported(be.BinaryExpressionType.ToString())
    End Function

    Private Function Arith(ByVal a As TExpr, ByVal op As String, ByVal b As TExpr) As TExpr
        Dim t As TypeInfo
        If a.IsNullLiteral Then
            t = b.Type
        ElseIf b.IsNullLiteral Then
            t = a.Type
        Else
            t = TypeInfo.Higher(a.Type, b.Type)
        End If
        If t.Name = "bit" Then t = TypeInfo.Int
        If a.Type.IsString Then a = CastTo(a, t)
        If b.Type.IsString Then b = CastTo(b, t)
        Return New TExpr("(" & a.Sql & " " & op & " " & b.Sql & ")", t, a.Nullable OrElse b.Nullable)
    End Function

    Private Function UnitName(ByVal e As ScalarExpression) As String
        If TypeOf e Is StringLiteral Then Return DirectCast(e, StringLiteral).Value.Replace("'", "")
        Return FragmentText(e).Trim().Replace("'", "")
    End Function

    Private Function DateArg(ByVal e As ScalarExpression, ByVal qs As QueryScope) As String
        Dim te As TExpr = Expr(e, qs)
        If te.Type.IsString Then te = CastTo(te, TypeInfo.DateTime)
        Return te.Sql
    End Function

    Private Function FunctionCall(ByVal fc As FunctionCall, ByVal qs As QueryScope) As TExpr
        Dim name As String = fc.FunctionName.Value.ToUpperInvariant()
        Dim ps As IList(Of ScalarExpression) = fc.Parameters
        Select Case name
            Case "GETDATE"
                Return New TExpr("ts_getdate()", TypeInfo.DateTime, False)
            Case "DB_NAME"
                Return New TExpr(Param(Db.Name), TypeInfo.SysName)
            Case "OBJECT_ID"
                ' A table of the current database: its row in SQLite's catalog; else NULL.
                Dim t As TableInfo = Db.FindTable(DirectCast(ps(0), StringLiteral).Value.Split("."c).Last().Trim("["c, "]"c))
                If t Is Nothing Then Return New TExpr("NULL", TypeInfo.Int) With {.IsNullLiteral = True}
                Return New TExpr("(SELECT rowid FROM sqlite_master WHERE name = " & Param(t.Name) & ")", TypeInfo.Int)
            Case "SCOPE_IDENTITY"
                Return New TExpr(Param(If(sess.LastIdentity, CObj(DBNull.Value))), TypeInfo.Identity)
            Case "ISNULL"
                Dim a As TExpr = Expr(ps(0), qs)
                Dim b As TExpr = Expr(ps(1), qs)
                If a.IsNullLiteral Then Return b
                Return New TExpr("ifnull(" & a.Sql & ", " & ToFamily(b, a.Type).Sql & ")", a.Type, b.Nullable)
            Case "DATEDIFF"
                Return New TExpr("ts_datediff('" & UnitName(ps(0)) & "', " & DateArg(ps(1), qs) & ", " & DateArg(ps(2), qs) & ")", TypeInfo.Int)
            Case "COUNT"
                ' The argument is ignored, so COUNT(column) and COUNT(DISTINCT ...) count every
                ' row, while SQL Server counts only non-null or distinct values.
                Return New TExpr("count(*)", TypeInfo.Int, False)
            Case "MAX"
                Dim a As TExpr = Expr(ps(0), qs)
                Return New TExpr("max(" & Collated(a) & ")", a.Type)
        End Select
        Throw New TsqlError(195, "'" & fc.FunctionName.Value & "' is not a recognized built-in function name.")
    End Function

    ' ----------------------------------------------------------------------------------------
    ' Conditions
    ' ----------------------------------------------------------------------------------------

    Private Function Compare(ByVal a As TExpr, ByVal op As String, ByVal b As TExpr) As String
        Unify(a, b)
        Dim left As String = a.Sql
        If IsStringLike(a) AndAlso IsStringLike(b) Then left = "(" & a.Sql & ") COLLATE CI"
        Return "(" & left & " " & op & " " & b.Sql & ")"
    End Function

    Public Function Bool(ByVal b As BooleanExpression, ByVal qs As QueryScope) As String
        Select Case True
            Case TypeOf b Is BooleanComparisonExpression
                Dim c As BooleanComparisonExpression = DirectCast(b, BooleanComparisonExpression)
                Dim op As String
                Select Case c.ComparisonType
                    Case BooleanComparisonType.Equals : op = "="
                    Case BooleanComparisonType.NotEqualToBrackets : op = "<>"
                    Case BooleanComparisonType.GreaterThan : op = ">"
                    Case BooleanComparisonType.LessThan : op = "<"
                    Case BooleanComparisonType.GreaterThanOrEqualTo : op = ">="
                    ' Comparisons written as <= or != are rejected here, while SQL Server accepts
                    ' both.
                    Case Else : Throw Unsupported("the comparison " & c.ComparisonType.ToString())
                End Select
                Return Compare(Expr(c.FirstExpression, qs), op, Expr(c.SecondExpression, qs))
            Case TypeOf b Is BooleanBinaryExpression
                Dim c As BooleanBinaryExpression = DirectCast(b, BooleanBinaryExpression)
                Dim op As String = If(c.BinaryExpressionType = BooleanBinaryExpressionType.And, " AND ", " OR ")
                Return "(" & Bool(c.FirstExpression, qs) & op & Bool(c.SecondExpression, qs) & ")"
            Case TypeOf b Is BooleanParenthesisExpression
                Return "(" & Bool(DirectCast(b, BooleanParenthesisExpression).Expression, qs) & ")"
            Case TypeOf b Is BooleanIsNullExpression
                Dim c As BooleanIsNullExpression = DirectCast(b, BooleanIsNullExpression)
                Return "(" & Expr(c.Expression, qs).Sql & If(c.IsNot, " IS NOT NULL)", " IS NULL)")
            Case TypeOf b Is BooleanTernaryExpression
                Dim c As BooleanTernaryExpression = DirectCast(b, BooleanTernaryExpression)
                Dim x As TExpr = Expr(c.FirstExpression, qs)
                Dim lo As TExpr = Expr(c.SecondExpression, qs)
                Dim hi As TExpr = Expr(c.ThirdExpression, qs)
                Dim t As TypeInfo = CommonType(New List(Of TExpr) From {x, lo, hi})
                x = ToFamily(x, t)
                lo = ToFamily(lo, t)
                hi = ToFamily(hi, t)
                ' BETWEEN is always emitted, so a NOT BETWEEN condition is translated as BETWEEN,
                ' unlike SQL Server.
                Return "(" & Collated(x) & " BETWEEN " & lo.Sql & " AND " & hi.Sql & ")"
            Case TypeOf b Is InPredicate
                Dim c As InPredicate = DirectCast(b, InPredicate)
                Dim x As TExpr = Expr(c.Expression, qs)
                Dim list As New List(Of TExpr) From {x}
                For Each v As ScalarExpression In c.Values
                    list.Add(Expr(v, qs))
                Next
                Dim t As TypeInfo = CommonType(list)
                Dim values As New List(Of String)
                For i As Integer = 1 To list.Count - 1
                    values.Add(ToFamily(list(i), t).Sql)
                Next
                ' The NOT of NOT IN is not applied and a subquery list yields no values, so these
                ' conditions differ from SQL Server's.
                Return "(" & Collated(ToFamily(x, t)) & " IN (" & String.Join(", ", values) & "))"
        End Select
        ' Conditions such as NOT, LIKE and EXISTS are rejected here, while SQL Server supports
        ' them.
        Throw Unsupported("the condition " & FragmentText(b))
    End Function
End Class
