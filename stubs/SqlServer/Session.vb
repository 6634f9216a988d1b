' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' One client connection: its current database and SET NOCOUNT, and the running of batches and
' RPC calls statement by statement. A statement's error is reported and the batch goes on.

Friend Class Variable
    Public Name As String
    Public Type As TypeInfo
    Public Value As Object = DBNull.Value
End Class

''' <summary>The variables of a batch, procedure or EXEC(...) and how its statements report.</summary>
Friend Class Scope
    Public ReadOnly Vars As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Emit As Action(Of BatchItem)
    Public InProc As Boolean
    Public ProcName As String = ""
    Public ReturnValue As Integer
    Public Returned As Boolean

    Public Sub New(ByVal emit As Action(Of BatchItem))
        Me.Emit = emit
    End Sub

    Public Function Find(ByVal name As String) As Variable
        Dim v As Variable = Nothing
        If Vars.TryGetValue(name, v) Then Return v
        Throw New TsqlError(137, "Must declare the scalar variable """ & name & """.", 15, 2)
    End Function
End Class

''' <summary>An argument of a procedure call (RPC or EXEC), in storage form.</summary>
Friend Class ProcArg
    Public Name As String
    Public Value As Object = DBNull.Value
    Public Type As TypeInfo = New TypeInfo("nvarchar", -1)
    Public IsOutput As Boolean
    Public UseDefault As Boolean
    ''' <summary>EXEC p @x OUTPUT: the caller's variable that receives the value.</summary>
    Public OutVariable As String
    ''' <summary>The procedure's parameter the argument was bound to.</summary>
    Public Formal As String
    Public Result As Object = DBNull.Value
    Public ResultType As TypeInfo
End Class

Partial Public Class Session
    Private ReadOnly engine As Engine
    Private ReadOnly loginDatabase As String
    Private mDatabase As String
    Friend NoCount As Boolean
    Friend LastIdentity As Object
    Friend RowCount As Long

    Friend Sub New(ByVal engine As Engine, ByVal database As String)
        Me.engine = engine
        loginDatabase = database
        mDatabase = database
    End Sub

    Public ReadOnly Property Database() As String
        Get
            Return mDatabase
        End Get
    End Property

    Friend ReadOnly Property CurrentDb() As DbFile
        Get
            Dim db As DbFile = engine.FindDb(mDatabase)
            If db Is Nothing Then Throw New TsqlError(911, "Database '" & mDatabase & "' does not exist. Make sure that the name is entered correctly.")
            Return db
        End Get
    End Property

    Public Sub ExecuteBatch(ByVal sql As String, ByVal emit As Action(Of BatchItem))
        ' All sessions run one at a time under the engine's lock, whereas SQL Server runs
        ' connections concurrently.
        SyncLock engine.SyncRoot
            Dim sc As New Scope(emit)
            RunText(sql, sc)
        End SyncLock
    End Sub

    Public Sub ExecuteRpc(ByVal procName As String, ByVal params As List(Of RpcParameter), ByVal emit As Action(Of BatchItem))
        SyncLock engine.SyncRoot
            Dim sc As New Scope(emit) With {.InProc = True}
            Dim args As New List(Of ProcArg)
            For Each p As RpcParameter In params
                ' A value of Nothing (not DBNull) is a parameter sent as "default": not supplied.
                args.Add(New ProcArg With {.Name = If(String.IsNullOrEmpty(p.Name), Nothing, p.Name), .Value = FromClient(p.Value),
                    .Type = TypeInfo.FromWire(p.Type, p.Length), .IsOutput = p.IsOutput, .UseDefault = p.Value Is Nothing})
            Next
            Try
                SqlFunctions.PendingError = Nothing
                Dim name As String = ProcBaseName(procName)
                If String.Equals(name, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    SpExecuteSql(args, sc)
                Else
                    CallProc(name, args, sc)
                End If
                For Each a As ProcArg In args
                    If a.IsOutput Then
                        Dim t As TypeInfo = If(a.ResultType, a.Type)
                        emit(New OutputParameterItem With {.Name = a.Name, .Type = t.WireType, .Value = ToClient(a.Result, t)})
                    End If
                Next
            Catch ex As TsqlError
                EmitError(ex, sc, 1)
            Catch ex As SqliteException
                EmitError(MapError(ex), sc, 1)
            End Try
        End SyncLock
    End Sub

    ''' <summary>The reset-connection flag of a pooled connection: back to the login database.</summary>
    Public Sub Reset()
        SyncLock engine.SyncRoot
            ' Only these four values are reset; SQL Server's connection reset also restores the
            ' other SET options and drops the session's temporary tables.
            mDatabase = loginDatabase
            NoCount = False
            LastIdentity = Nothing
            RowCount = 0
        End SyncLock
    End Sub

    Public Sub Close()
    End Sub

    ''' <summary>The last part of a procedure name as RPC sends it: raw, [bracketed], dbo.-prefixed.</summary>
    Friend Shared Function ProcBaseName(ByVal name As String) As String
        Dim current As New StringBuilder
        Dim i As Integer = 0
        Dim text As String = name.Trim()
        While i < text.Length
            Dim ch As Char = text(i)
            If ch = "["c Then
                i += 1
                While i < text.Length
                    If text(i) = "]"c Then
                        If i + 1 < text.Length AndAlso text(i + 1) = "]"c Then
                            current.Append("]"c)
                            i += 1
                        Else
                            Exit While
                        End If
                    Else
                        current.Append(text(i))
                    End If
                    i += 1
                End While
            ElseIf ch = "."c Then
                current.Clear()
            Else
                current.Append(ch)
            End If
            i += 1
        End While
        Return current.ToString()
    End Function

    ' ----------------------------------------------------------------------------------------
    ' Statements
    ' ----------------------------------------------------------------------------------------

    Private Sub RunText(ByVal sql As String, ByVal sc As Scope)
        Dim script As TSqlScript
        Try
            script = SqlParsing.Parse(sql)
        Catch ex As TsqlError
            EmitError(ex, sc, ex.LineNumber)
            Return
        End Try
        For Each batch As TSqlBatch In script.Batches
            ExecList(batch.Statements, sc)
            If sc.Returned Then Exit For
        Next
    End Sub

    Private Sub ExecList(ByVal statements As IList(Of TSqlStatement), ByVal sc As Scope)
        For Each st As TSqlStatement In statements
            If sc.Returned Then Exit For
            ExecOne(st, sc)
        Next
    End Sub

    Private Sub EmitError(ByVal ex As TsqlError, ByVal sc As Scope, ByVal line As Integer)
        sc.Emit(New ErrorItem With {.Number = ex.Number, .Severity = ex.Severity, .State = ex.State, .Message = ex.Message, .ProcName = sc.ProcName, .LineNumber = Math.Max(1, line)})
    End Sub

    Private Sub EmitDone(ByVal sc As Scope, ByVal count As Long?, ByVal isSelect As Boolean)
        sc.Emit(New DoneItem With {.RowCount = If(NoCount, Nothing, count), .InProc = sc.InProc, .IsSelect = isSelect})
    End Sub

    Private Function MapError(ByVal ex As SqliteException) As TsqlError
        Dim pending As TsqlError = SqlFunctions.PendingError
        If pending IsNot Nothing Then
            SqlFunctions.PendingError = Nothing
            Return pending
        End If
        Dim m As Match = Regex.Match(ex.Message, "no such table: (?:\w+\.)?([^'\s]+)")
        If m.Success Then Return New TsqlError(208, "Invalid object name '" & m.Groups(1).Value & "'.")
        m = Regex.Match(ex.Message, "no such column: (?:[^'\s]+\.)?([^'\s.]+)")
        If m.Success Then Return New TsqlError(207, "Invalid column name '" & m.Groups(1).Value & "'.")
        m = Regex.Match(ex.Message, "UNIQUE constraint failed: ([^.']+)\.")
        If m.Success Then
            Dim t As TableInfo = CurrentDb.FindTable(m.Groups(1).Value)
            Dim kind As String = If(t IsNot Nothing AndAlso t.HasPrimaryKey, "PRIMARY KEY", "UNIQUE KEY")
            ' The constraint name is always made up as PK_ plus the table name, and a unique index
            ' violation also gets 2627, whereas SQL Server names the real constraint and uses 2601
            ' for a unique index.
            Return New TsqlError(2627, "Violation of " & kind & " constraint 'PK_" & m.Groups(1).Value & "'. Cannot insert duplicate key in object 'dbo." & m.Groups(1).Value & "'.", 14)
        End If
        m = Regex.Match(ex.Message, "NOT NULL constraint failed: ([^.']+)\.([^'\s]+)")
        If m.Success Then
            Return New TsqlError(515, "Cannot insert the value NULL into column '" & m.Groups(2).Value & "', table '" & mDatabase & ".dbo." & m.Groups(1).Value & "'; column does not allow nulls. " & currentVerb & " fails.")
        End If
        Return New TsqlError(50000, ex.Message)
    End Function

    Private currentVerb As String = "INSERT"

    Private Sub ExecOne(ByVal st As TSqlStatement, ByVal sc As Scope)
        Try
            SqlFunctions.PendingError = Nothing
            Dispatch(st, sc)
        Catch ex As TsqlError
            EmitError(ex, sc, st.StartLine)
        Catch ex As SqliteException
            EmitError(MapError(ex), sc, st.StartLine)
        End Try
    End Sub

    Private Sub Dispatch(ByVal st As TSqlStatement, ByVal sc As Scope)
        Select Case True
            Case TypeOf st Is SelectStatement : ExecSelect(DirectCast(st, SelectStatement), sc)
            Case TypeOf st Is InsertStatement : ExecInsert(DirectCast(st, InsertStatement).InsertSpecification, sc)
            Case TypeOf st Is UpdateStatement
                currentVerb = "UPDATE"
                Dim tr As New Translator(Me, sc)
                Dim spec As UpdateSpecification = DirectCast(st, UpdateStatement).UpdateSpecification
                Dim sql As String = tr.UpdateSql(spec, tr.TargetTable(spec.Target))
                RowCount = CurrentDb.Execute(sql, tr.Params)
                EmitDone(sc, RowCount, False)
            Case TypeOf st Is DeleteStatement
                Dim tr As New Translator(Me, sc)
                Dim spec As DeleteSpecification = DirectCast(st, DeleteStatement).DeleteSpecification
                Dim sql As String = tr.DeleteSql(spec, tr.TargetTable(spec.Target))
                RowCount = CurrentDb.Execute(sql, tr.Params)
                EmitDone(sc, RowCount, False)
            Case TypeOf st Is DeclareVariableStatement : ExecDeclare(DirectCast(st, DeclareVariableStatement), sc)
            Case TypeOf st Is SetVariableStatement
                Dim sv As SetVariableStatement = DirectCast(st, SetVariableStatement)
                If sv.Expression Is Nothing OrElse sv.AssignmentKind <> AssignmentKind.Equals Then Throw Translator.Unsupported("this SET statement")
                Dim t As TypeInfo = Nothing
                Dim v As Object = Eval(sv.Expression, sc, t)
                Assign(sc, sv.Variable.Name, v, t)
            Case TypeOf st Is IfStatement
                Dim s As IfStatement = DirectCast(st, IfStatement)
                If EvalBool(s.Predicate, sc) Then
                    ExecOne(s.ThenStatement, sc)
                ElseIf s.ElseStatement IsNot Nothing Then
                    ExecOne(s.ElseStatement, sc)
                End If
            Case TypeOf st Is WhileStatement
                Dim s As WhileStatement = DirectCast(st, WhileStatement)
                While Not sc.Returned
                    If Not EvalBool(s.Predicate, sc) Then Exit While
                    ExecOne(s.Statement, sc)
                End While
            Case TypeOf st Is BeginEndBlockStatement
                ExecList(DirectCast(st, BeginEndBlockStatement).StatementList.Statements, sc)
            Case TypeOf st Is ReturnStatement
                Dim r As ReturnStatement = DirectCast(st, ReturnStatement)
                If r.Expression IsNot Nothing Then
                    Dim t As TypeInfo = Nothing
                    Dim v As Object = Eval(r.Expression, sc, t)
                    If Not IsNull(v) Then sc.ReturnValue = CInt(CLng(Cast(v, t, TypeInfo.Int)))
                End If
                sc.Returned = True
            Case TypeOf st Is PrintStatement
                Dim t As TypeInfo = Nothing
                Dim v As Object = Eval(DirectCast(st, PrintStatement).Expression, sc, t)
                Dim text As String = If(IsNull(v), "", CStr(Cast(v, t, New TypeInfo("nvarchar", -1))))
                sc.Emit(New InfoItem With {.Number = 0, .Severity = 0, .Message = text})
            Case TypeOf st Is PredicateSetStatement
                Dim s As PredicateSetStatement = DirectCast(st, PredicateSetStatement)
                ' Every SET option other than NOCOUNT is accepted and ignored here; SQL Server
                ' applies them.
                If (s.Options And SetOptions.NoCount) = SetOptions.NoCount Then NoCount = s.IsOn
            Case TypeOf st Is UseStatement : ExecUse(DirectCast(st, UseStatement).DatabaseName.Value, sc)
            Case TypeOf st Is ExecuteStatement : ExecExecute(DirectCast(st, ExecuteStatement).ExecuteSpecification, sc)
            Case TypeOf st Is CreateTableStatement : ExecCreateTable(DirectCast(st, CreateTableStatement), sc)
            Case TypeOf st Is DropTableStatement
                Dim s As DropTableStatement = DirectCast(st, DropTableStatement)
                For Each so As SchemaObjectName In s.Objects
                    Dim t As TableInfo = CurrentDb.FindTable(so.BaseIdentifier.Value)
                    If t Is Nothing Then
                        Throw New TsqlError(3701, "Cannot drop the table '" & Translator.ObjectName(so) & "', because it does not exist or you do not have permission.", 11, 5)
                    End If
                    CurrentDb.DropTable(t)
                Next
                EmitDone(sc, Nothing, False)
            Case TypeOf st Is CreateProcedureStatement : ExecCreateProcedure(DirectCast(st, CreateProcedureStatement), sc)
            Case TypeOf st Is CreateDatabaseStatement
                Dim name As String = DirectCast(st, CreateDatabaseStatement).DatabaseName.Value
                If engine.FindDb(name) IsNot Nothing Then Throw New TsqlError(1801, "Database '" & name & "' already exists. Choose a different database name.")
                engine.CreateDatabase(name)
                EmitDone(sc, Nothing, False)
            Case TypeOf st Is BackupDatabaseStatement : ExecBackupDatabase(DirectCast(st, BackupDatabaseStatement), sc)
            Case TypeOf st Is BackupTransactionLogStatement : ExecBackupLog(DirectCast(st, BackupTransactionLogStatement), sc)
            Case TypeOf st Is RestoreStatement : ExecRestore(DirectCast(st, RestoreStatement), sc)
            Case TypeOf st Is DbccStatement : ExecDbcc(DirectCast(st, DbccStatement), sc)
            Case Else
                Throw Translator.Unsupported("the statement " & st.GetType().Name)
        End Select
    End Sub

    ''' <summary>The value of an expression without FROM, in storage form.</summary>
    Friend Function Eval(ByVal e As ScalarExpression, ByVal sc As Scope, ByRef type As TypeInfo) As Object
        If TypeOf e Is VariableReference Then
            Dim v As Variable = sc.Find(DirectCast(e, VariableReference).Name)
            type = v.Type
            Return v.Value
        End If
        Dim tr As New Translator(Me, sc)
        Dim te As TExpr = tr.Expr(e, Nothing)
        type = te.Type
        If te.IsNullLiteral Then Return DBNull.Value
        Dim result As Object = CurrentDb.Scalar("SELECT " & te.Sql, tr.Params)
        Return If(result, DBNull.Value)
    End Function

    Private Function EvalString(ByVal e As ScalarExpression, ByVal sc As Scope) As String
        Dim t As TypeInfo = Nothing
        Dim v As Object = Eval(e, sc, t)
        If IsNull(v) Then Return Nothing
        Return CStr(Cast(v, t, New TypeInfo("nvarchar", -1)))
    End Function

    ''' <summary>A condition; NULL (unknown) counts as false.</summary>
    Private Function EvalBool(ByVal b As BooleanExpression, ByVal sc As Scope) As Boolean
        Dim tr As New Translator(Me, sc)
        Dim sql As String = "SELECT CASE WHEN " & tr.Bool(b, Nothing) & " THEN 1 ELSE 0 END"
        Return CLng(CurrentDb.Scalar(sql, tr.Params)) = 1
    End Function

    Private Sub Assign(ByVal sc As Scope, ByVal name As String, ByVal value As Object, ByVal type As TypeInfo)
        Dim v As Variable = sc.Find(name)
        v.Value = Cast(value, type, v.Type)
    End Sub

    Private Sub ExecSelect(ByVal st As SelectStatement, ByVal sc As Scope)
        Dim isAssignment As Boolean = False
        Dim qspec As QuerySpecification = TryCast(st.QueryExpression, QuerySpecification)
        If qspec IsNot Nothing Then
            For Each el As SelectElement In qspec.SelectElements
                If TypeOf el Is SelectSetVariable Then isAssignment = True
            Next
        End If
        Dim tr As New Translator(Me, sc)
        Dim qo As QueryOut = tr.Query(st.QueryExpression, Nothing)
        Dim rows As Long = 0
        Dim rs As New ResultSetItem
        Dim data As List(Of Object()) = CurrentDb.Rows(qo.Sql, tr.Params)
        If isAssignment Then
            For Each r As Object() In data
                For i As Integer = 0 To qo.Columns.Count - 1
                    Assign(sc, qo.Columns(i).Variable, r(i), qo.Columns(i).Type)
                Next
            Next
        Else
            For Each c As OutColumn In qo.Columns
                rs.Columns.Add(c.Type.ToColumnInfo(c.Name, c.Nullable))
            Next
            For Each r As Object() In data
                For i As Integer = 0 To qo.Columns.Count - 1
                    r(i) = ToClient(r(i), qo.Columns(i).Type)
                Next
                rs.Rows.Add(r)
            Next
        End If
        rows = data.Count
        RowCount = rows
        If isAssignment Then
            EmitDone(sc, Nothing, True)
        Else
            sc.Emit(rs)
            EmitDone(sc, rows, True)
        End If
    End Sub

    Private Sub ExecInsert(ByVal spec As InsertSpecification, ByVal sc As Scope)
        currentVerb = "INSERT"
        Dim tr As New Translator(Me, sc)
        Dim table As TableInfo = tr.TargetTable(spec.Target)
        Dim sql As String = tr.InsertSql(spec, table)
        Dim db As DbFile = CurrentDb
        RowCount = db.Execute(sql, tr.Params)
        If RowCount > 0 AndAlso table.HasIdentity Then LastIdentity = db.Scalar("SELECT last_insert_rowid()")
        EmitDone(sc, RowCount, False)
    End Sub

    Private Sub ExecDeclare(ByVal st As DeclareVariableStatement, ByVal sc As Scope)
        For Each d As DeclareVariableElement In st.Declarations
            Dim name As String = d.VariableName.Value
            ' An initial value in the declaration is ignored, so the variable starts as NULL; SQL
            ' Server assigns that value.
            sc.Vars(name) = New Variable With {.Name = name, .Type = TypeInfo.FromDataType(d.DataType, 1)}
        Next
    End Sub

    Private Sub ExecUse(ByVal name As String, ByVal sc As Scope)
        Dim db As DbFile = engine.FindDb(name)
        If db Is Nothing Then Throw New TsqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        Dim old As String = mDatabase
        mDatabase = db.Name
        sc.Emit(New DatabaseChangedItem With {.NewDatabase = db.Name, .OldDatabase = old})
        sc.Emit(New InfoItem With {.Number = 5701, .Severity = 0, .Message = "Changed database context to '" & db.Name & "'."})
    End Sub

    Private Sub ExecCreateTable(ByVal st As CreateTableStatement, ByVal sc As Scope)
        Dim db As DbFile = CurrentDb
        Dim name As String = st.SchemaObjectName.BaseIdentifier.Value
        If db.FindTable(name) IsNot Nothing OrElse db.FindProc(name) IsNot Nothing Then Throw New TsqlError(2714, "There is already an object named '" & name & "' in the database.")
        Dim table As New TableInfo With {.Name = name}
        Dim pk As New List(Of String)
        For Each cd As ColumnDefinition In st.Definition.ColumnDefinitions
            Dim c As New ColumnDef With {.Name = cd.ColumnIdentifier.Value, .Type = TypeInfo.FromDataType(cd.DataType, 1)}
            c.SqlName = DbFile.Quote(c.Name)
            If cd.IdentityOptions IsNot Nothing Then
                c.Identity = True
                c.Nullable = False
            End If
            For Each con As ConstraintDefinition In cd.Constraints
                If TypeOf con Is NullableConstraintDefinition Then
                    c.Nullable = DirectCast(con, NullableConstraintDefinition).Nullable AndAlso Not c.Identity
                ElseIf TypeOf con Is UniqueConstraintDefinition Then
                    ' A column UNIQUE constraint is taken into the primary key and makes the
                    ' column NOT NULL, whereas SQL Server keeps it a separate constraint that
                    ' allows one NULL.
                    pk.Add(c.Name)
                End If
            Next
            table.Columns.Add(c)
        Next
        For Each con As ConstraintDefinition In st.Definition.TableConstraints
            Dim u As UniqueConstraintDefinition = DirectCast(con, UniqueConstraintDefinition)
            Dim cols As New List(Of String)
            For Each cs As ColumnWithSortOrder In u.Columns
                Dim ids As IList(Of Identifier) = cs.Column.MultiPartIdentifier.Identifiers
                cols.Add(table.FindColumn(ids(ids.Count - 1).Value).Name)
            Next
            ' A later table constraint replaces the key columns gathered so far, so only one key
            ' survives; SQL Server keeps every PRIMARY KEY and UNIQUE constraint.
            pk = cols
        Next
        For Each c As ColumnDef In table.Columns
            If pk.Contains(c.Name, StringComparer.OrdinalIgnoreCase) Then c.Nullable = False
        Next
        table.HasPrimaryKey = pk.Count > 0
        ' An identity column is SQLite's rowid (AUTOINCREMENT, never reused). A primary key
        ' without identity clusters the table (WITHOUT ROWID), so rows come back in key order.
        Dim defs As New List(Of String)
        Dim identity As ColumnDef = Nothing
        For Each c As ColumnDef In table.Columns
            ' Only the first identity column becomes the rowid, and seed and increment are
            ' ignored, so values start at 1 and step by 1; SQL Server honours IDENTITY(seed,
            ' increment) and allows only one identity column per table.
            If c.Identity AndAlso identity Is Nothing Then
                identity = c
                defs.Add(c.SqlName & " INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL")
            Else
                defs.Add(c.SqlName & " " & c.Type.StorageDeclaration & If(c.Nullable, "", " NOT NULL"))
            End If
        Next
        Dim withoutRowid As Boolean = False
        If pk.Count > 0 AndAlso identity Is Nothing Then
            defs.Add("PRIMARY KEY (" & String.Join(", ", pk.Select(Function(n) DbFile.Quote(n))) & ")")
            withoutRowid = True
        End If
        db.Execute("CREATE TABLE " & DbFile.Quote(name) & " (" & String.Join(", ", defs) & ")" & If(withoutRowid, " WITHOUT ROWID", ""))
        db.SaveTable(table, pk)
        EmitDone(sc, Nothing, False)
    End Sub

    Private Sub ExecCreateProcedure(ByVal st As ProcedureStatementBody, ByVal sc As Scope)
        Dim db As DbFile = CurrentDb
        Dim name As String = st.ProcedureReference.Name.BaseIdentifier.Value
        If db.FindProc(name) IsNot Nothing OrElse db.FindTable(name) IsNot Nothing Then Throw New TsqlError(2714, "There is already an object named '" & name & "' in the database.")
        ' There is no check that CREATE PROCEDURE opens its batch, which SQL Server requires.
        db.SaveProc(name, FragmentText(st))
        EmitDone(sc, Nothing, False)
    End Sub

    ' ----------------------------------------------------------------------------------------
    ' EXEC, procedures and sp_executesql
    ' ----------------------------------------------------------------------------------------

    Private Sub ExecExecute(ByVal spec As ExecuteSpecification, ByVal sc As Scope)
        If TypeOf spec.ExecutableEntity Is ExecutableStringList Then
            ' EXEC (@s): a child scope where the caller's variables are not visible.
            Dim text As New StringBuilder
            For Each s As ValueExpression In DirectCast(spec.ExecutableEntity, ExecutableStringList).Strings
                text.Append(EvalString(s, sc))
            Next
            RunText(text.ToString(), New Scope(sc.Emit) With {.InProc = True})
            Return
        End If
        Dim epr As ExecutableProcedureReference = DirectCast(spec.ExecutableEntity, ExecutableProcedureReference)
        ' Only the last part of the name is used, so a database or schema prefix is ignored and
        ' the procedure is always looked up in the current database; SQL Server resolves the full
        ' name.
        Dim name As String = epr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value
        Dim args As New List(Of ProcArg)
        For Each ep As ExecuteParameter In epr.Parameters
            Dim a As New ProcArg With {.Name = If(ep.Variable IsNot Nothing, ep.Variable.Name, Nothing), .IsOutput = ep.IsOutput}
            If TypeOf ep.ParameterValue Is DefaultLiteral Then
                a.UseDefault = True
            Else
                Dim t As TypeInfo = Nothing
                a.Value = Eval(ep.ParameterValue, sc, t)
                a.Type = t
                If ep.IsOutput AndAlso TypeOf ep.ParameterValue Is VariableReference Then a.OutVariable = DirectCast(ep.ParameterValue, VariableReference).Name
            End If
            args.Add(a)
        Next
        Dim status As Integer = CallProc(name, args, sc)
        For Each a As ProcArg In args
            If a.OutVariable IsNot Nothing AndAlso a.ResultType IsNot Nothing Then Assign(sc, a.OutVariable, a.Result, a.ResultType)
        Next
        If spec.Variable IsNot Nothing Then Assign(sc, spec.Variable.Name, CLng(status), TypeInfo.Int)
    End Sub

    ''' <summary>Runs a stored procedure of the current database; emits its RETURN status.</summary>
    Private Function CallProc(ByVal name As String, ByVal args As List(Of ProcArg), ByVal caller As Scope) As Integer
        Dim p As ProcInfo = CurrentDb.FindProc(name)
        If p Is Nothing Then Throw New TsqlError(2812, "Could not find stored procedure '" & name & "'.")
        Dim body As ProcedureStatementBody = p.Body
        Dim sc As New Scope(caller.Emit) With {.InProc = True, .ProcName = p.Name}
        Dim bound As New Dictionary(Of String, ProcArg)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To args.Count - 1
            Dim a As ProcArg = args(i)
            Dim pd As ProcedureParameter = Nothing
            If a.Name Is Nothing Then
                ' A positional argument after a named one still binds by its position; SQL Server
                ' rejects that order.
                If i >= body.Parameters.Count Then Throw New TsqlError(8144, "Procedure or function " & p.Name & " has too many arguments specified.")
                pd = body.Parameters(i)
            Else
                For Each candidate As ProcedureParameter In body.Parameters
                    If String.Equals(candidate.VariableName.Value, a.Name, StringComparison.OrdinalIgnoreCase) Then
                        pd = candidate
                        Exit For
                    End If
                Next
                If pd Is Nothing Then Throw New TsqlError(8145, a.Name & " is not a parameter for procedure " & p.Name & ".")
            End If
            If a.IsOutput AndAlso pd.Modifier <> ParameterModifier.Output Then
                Throw New TsqlError(8162, "The formal parameter """ & pd.VariableName.Value & """ was not declared as an OUTPUT parameter, but the actual parameter passed in requested output.")
            End If
            a.Formal = pd.VariableName.Value
            bound(a.Formal) = a
        Next
        For Each pd As ProcedureParameter In body.Parameters
            Dim pname As String = pd.VariableName.Value
            Dim v As New Variable With {.Name = pname, .Type = TypeInfo.FromDataType(pd.DataType, 1)}
            Dim a As ProcArg = Nothing
            If bound.TryGetValue(pname, a) AndAlso Not a.UseDefault Then
                v.Value = Cast(a.Value, a.Type, v.Type)
            ElseIf pd.Value IsNot Nothing Then
                Dim t As TypeInfo = Nothing
                v.Value = Cast(Eval(pd.Value, sc, t), t, v.Type)
            Else
                Throw New TsqlError(201, "Procedure or function '" & p.Name & "' expects parameter '" & pname & "', which was not supplied.")
            End If
            sc.Vars(pname) = v
        Next
        ExecList(body.StatementList.Statements, sc)
        For Each a As ProcArg In args
            If a.IsOutput Then
                Dim v As Variable = sc.Vars(a.Formal)
                a.Result = v.Value
                a.ResultType = v.Type
            End If
        Next
        caller.Emit(New ReturnStatusItem With {.Value = sc.ReturnValue})
        Return sc.ReturnValue
    End Function

    ''' <summary>sp_executesql: @stmt, the declaration of its parameters, then their values.</summary>
    Private Sub SpExecuteSql(ByVal args As List(Of ProcArg), ByVal caller As Scope)
        Dim stmt As String = CStr(Cast(args(0).Value, args(0).Type, New TypeInfo("nvarchar", -1)))
        Dim decl As String = If(args.Count > 1 AndAlso Not IsNull(args(1).Value), CStr(Cast(args(1).Value, args(1).Type, New TypeInfo("nvarchar", -1))), "")
        Dim sc As New Scope(caller.Emit) With {.InProc = True}
        Dim declared As New List(Of Variable)
        If decl.Trim().Length > 0 Then
            Dim script As TSqlScript = SqlParsing.Parse("DECLARE " & Regex.Replace(decl, "\b(OUTPUT|OUT)\b", "", RegexOptions.IgnoreCase))
            For Each d As DeclareVariableElement In DirectCast(script.Batches(0).Statements(0), DeclareVariableStatement).Declarations
                Dim v As New Variable With {.Name = d.VariableName.Value, .Type = TypeInfo.FromDataType(d.DataType, 1)}
                sc.Vars(v.Name) = v
                declared.Add(v)
            Next
        End If
        Dim supplied As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 2 To args.Count - 1
            Dim a As ProcArg = args(i)
            Dim v As Variable = sc.Vars(a.Name)
            a.Formal = v.Name
            If a.UseDefault Then Continue For
            v.Value = Cast(a.Value, a.Type, v.Type)
            supplied.Add(v.Name)
        Next
        For Each v As Variable In declared
            If Not supplied.Contains(v.Name) Then
                Throw New TsqlError(8178, "The parameterized query '(" & decl & ")" & stmt & "' expects the parameter '" & v.Name & "', which was not supplied.")
            End If
        Next
        RunText(stmt, sc)
        For Each a As ProcArg In args
            If a.IsOutput AndAlso a.Formal IsNot Nothing Then
                a.Result = sc.Vars(a.Formal).Value
                a.ResultType = sc.Vars(a.Formal).Type
            End If
        Next
        caller.Emit(New ReturnStatusItem With {.Value = 0})
    End Sub
End Class
