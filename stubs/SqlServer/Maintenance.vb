' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' BACKUP, RESTORE and DBCC SHRINKFILE. A backup is a consistent copy of the database's SQLite
' file; RESTORE copies it back into the live database, whoever else is connected.

Partial Public Class Session

    Private Function DatabaseNameOf(ByVal v As IdentifierOrValueExpression, ByVal sc As Scope) As String
        If v.Identifier IsNot Nothing Then Return v.Identifier.Value
        Return EvalString(v.ValueExpression, sc)
    End Function

    Private Function DiskPath(ByVal devices As IList(Of DeviceInfo), ByVal sc As Scope) As String
        ' Only the first device is read; SQL Server stripes a backup across every device listed.
        Dim path As String = EvalString(devices(0).PhysicalDevice, sc)
        If path Is Nothing Then Throw New TsqlError(3201, "Cannot open backup device ''. Operating system error 123(The filename, directory name, or volume label syntax is incorrect.).")
        Return path
    End Function

    ''' <summary>The path on this machine: backslashes are path separators here too.</summary>
    Private Shared Function LocalPath(ByVal path As String) As String
        If System.IO.Path.DirectorySeparatorChar <> "\"c Then Return path.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
        Return path
    End Function

    Private Function FindDatabase(ByVal name As String) As DbFile
        Dim db As DbFile = If(name Is Nothing, Nothing, engine.FindDb(name))
        If db Is Nothing Then Throw New TsqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        Return db
    End Function

    Private Shared Function StatsStep(ByVal kinds As IEnumerable(Of KeyValuePair(Of String, ScalarExpression))) As Integer
        For Each k As KeyValuePair(Of String, ScalarExpression) In kinds
            If k.Key = "Stats" Then Return Math.Max(1, Math.Min(100, Integer.Parse(DirectCast(k.Value, IntegerLiteral).Value, Inv)))
        Next
        Return 0
    End Function

    Private Shared Sub Progress(ByVal sc As Scope, ByVal stepSize As Integer)
        If stepSize = 0 Then Return
        Dim p As Integer = stepSize
        While p < 100
            sc.Emit(New InfoItem With {.Number = 3211, .Severity = 10, .Message = p.ToString(Inv) & " percent processed."})
            p += stepSize
        End While
        sc.Emit(New InfoItem With {.Number = 3211, .Severity = 10, .Message = "100 percent processed."})
    End Sub

    Private Shared Sub Processed(ByVal sc As Scope, ByVal verb As String, ByVal db As String, ByVal dataPages As Integer, ByVal logPages As Integer, ByVal watch As Stopwatch)
        sc.Emit(New InfoItem With {.Number = 4035, .Severity = 10, .Message = "Processed " & dataPages.ToString(Inv) & " pages for database '" & db & "', file '" & db & "_Data' on file 1."})
        sc.Emit(New InfoItem With {.Number = 4035, .Severity = 10, .Message = "Processed " & logPages.ToString(Inv) & " pages for database '" & db & "', file '" & db & "_Log' on file 1."})
        Dim seconds As Double = Math.Max(0.001, watch.Elapsed.TotalSeconds)
        Dim pages As Integer = dataPages + logPages
        sc.Emit(New InfoItem With {.Number = 3014, .Severity = 10, .Message = verb & " successfully processed " & pages.ToString(Inv) & " pages in " & seconds.ToString("0.000", Inv) & " seconds (" & (pages * 8.0 / 1024.0 / seconds).ToString("0.000", Inv) & " MB/sec)."})
    End Sub

    Private Sub ExecBackupDatabase(ByVal st As BackupDatabaseStatement, ByVal sc As Scope)
        Dim db As DbFile = FindDatabase(DatabaseNameOf(st.DatabaseName, sc))
        Dim device As String = DiskPath(st.Devices, sc)
        Dim stepSize As Integer = StatsStep(st.Options.Select(Function(o) New KeyValuePair(Of String, ScalarExpression)(o.OptionKind.ToString(), o.Value)))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim path As String = LocalPath(device)
        Try
            Dim folder As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(path))
            If Not Directory.Exists(folder) Then
                sc.Emit(New ErrorItem With {.Number = 3201, .Severity = 16, .State = 1, .Message = "Cannot open backup device '" & device & "'. Operating system error 3(The system cannot find the path specified.).", .ProcName = sc.ProcName})
                Throw New TsqlError(3013, "BACKUP DATABASE is terminating abnormally.")
            End If
            ' INIT or not, the file then holds this one backup set.
            For Each f As String In {path, path & "-wal", path & "-shm", path & "-journal"}
                If File.Exists(f) Then File.Delete(f)
            Next
            Using dest As New SqliteConnection(DbFile.ConnectionString(path))
                dest.Open()
                db.Conn.BackupDatabase(dest)
                Using cmd As SqliteCommand = dest.CreateCommand()
                    cmd.CommandText = "PRAGMA journal_mode=DELETE"
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is SqliteException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException
            sc.Emit(New ErrorItem With {.Number = 3201, .Severity = 16, .State = 1, .Message = "Cannot open backup device '" & device & "'. Operating system error 5(Access is denied.).", .ProcName = sc.ProcName})
            Throw New TsqlError(3013, "BACKUP DATABASE is terminating abnormally.")
        End Try
        Dim pages As Integer = CInt(Math.Max(1L, (New FileInfo(path).Length + 8191L) \ 8192L))
        ' The percent messages all come after the copy has finished, whereas SQL Server sends them
        ' while the backup or restore runs.
        Progress(sc, stepSize)
        ' The log file is always reported as 1 page here; SQL Server counts the log pages it
        ' actually processed.
        Processed(sc, "BACKUP DATABASE", db.Name, pages, 1, watch)
        EmitDone(sc, Nothing, False)
    End Sub

    ''' <summary>BACKUP LOG ... WITH TRUNCATE_ONLY: empties the log.</summary>
    Private Sub ExecBackupLog(ByVal st As BackupTransactionLogStatement, ByVal sc As Scope)
        Dim db As DbFile = FindDatabase(DatabaseNameOf(st.DatabaseName, sc))
        ' A BACKUP LOG that names a device still only empties the log and writes no file, unlike
        ' SQL Server, which writes a log backup to that device.
        db.TruncateLog()
        EmitDone(sc, Nothing, False)
    End Sub

    Private Sub ExecRestore(ByVal st As RestoreStatement, ByVal sc As Scope)
        Dim name As String = DatabaseNameOf(st.DatabaseName, sc)
        If name Is Nothing Then Throw New TsqlError(911, "Database '' does not exist. Make sure that the name is entered correctly.")
        Dim device As String = DiskPath(st.Devices, sc)
        Dim stepSize As Integer = StatsStep(st.Options.Select(Function(o) New KeyValuePair(Of String, ScalarExpression)(o.OptionKind.ToString(), If(TypeOf o Is ScalarExpressionRestoreOption, DirectCast(o, ScalarExpressionRestoreOption).Value, Nothing))))
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Dim path As String = LocalPath(device)
        If Not File.Exists(path) Then
            sc.Emit(New ErrorItem With {.Number = 3201, .Severity = 16, .State = 2, .Message = "Cannot open backup device '" & device & "'. Operating system error 2(The system cannot find the file specified.).", .ProcName = sc.ProcName})
            Throw New TsqlError(3013, "RESTORE DATABASE is terminating abnormally.")
        End If
        Dim db As DbFile = engine.FindDb(name)
        Dim b As New SqliteConnectionStringBuilder With {.DataSource = path, .Pooling = False, .Mode = SqliteOpenMode.ReadOnly}
        Using src As New SqliteConnection(b.ToString())
            Try
                src.Open()
                Using cmd As SqliteCommand = src.CreateCommand()
                    cmd.CommandText = "SELECT count(*) FROM sqlite_master WHERE name = '__columns'"
                    If CLng(cmd.ExecuteScalar()) = 0 Then Throw New InvalidDataException()
                End Using
            Catch ex As Exception When TypeOf ex Is SqliteException OrElse TypeOf ex Is InvalidDataException
                sc.Emit(New ErrorItem With {.Number = 3241, .Severity = 16, .State = 0, .Message = "The media family on device '" & device & "' is incorrectly formed. SQL Server cannot process this media family.", .ProcName = sc.ProcName})
                Throw New TsqlError(3013, "RESTORE DATABASE is terminating abnormally.")
            End Try
            ' An existing database is overwritten without any REPLACE check, and options other
            ' than STATS, MOVE among them, are ignored; SQL Server refuses with error 3154 when
            ' the backup holds a different database than the existing one.
            If db Is Nothing Then db = engine.CreateDatabase(name)
            src.BackupDatabase(db.Conn)
        End Using
        db.Execute("PRAGMA journal_mode=WAL")
        db.LoadCatalog()
        Progress(sc, stepSize)
        Processed(sc, "RESTORE DATABASE", db.Name, db.DataPages(), 1, watch)
        EmitDone(sc, Nothing, False)
    End Sub

    Private Sub ExecDbcc(ByVal st As DbccStatement, ByVal sc As Scope)
        Dim db As DbFile = CurrentDb
        ' Any DBCC statement runs as SHRINKFILE, the file is found only by its logical name and
        ' any target size is ignored; SQL Server also accepts a file id and shrinks toward the
        ' size given.
        Dim fileName As String = EvalString(st.Literals(0).Value, sc)
        Dim fileId As Integer = 0
        If String.Equals(fileName, db.Name & "_Data", StringComparison.OrdinalIgnoreCase) Then fileId = 1
        If String.Equals(fileName, db.Name & "_Log", StringComparison.OrdinalIgnoreCase) Then fileId = 2
        If fileId = 0 Then
            Throw New TsqlError(8985, "Could not locate file '" & fileName & "' for database '" & db.Name & "' in sys.database_files. The file either does not exist, or was dropped.")
        End If
        If fileId = 1 Then db.Execute("VACUUM")
        db.TruncateLog()
        Dim pages As Integer = If(fileId = 1, db.DataPages(), db.LogPages())
        Dim rs As New ResultSetItem
        For Each c As String In {"DbId", "FileId", "CurrentSize", "MinimumSize", "UsedPages", "EstimatedPages"}
            rs.Columns.Add(New ColumnInfo With {.Name = c, .Type = If(c.EndsWith("Id"), SqlType.SmallInt, SqlType.Int), .Nullable = False})
        Next
        rs.Rows.Add(New Object() {engine.DbId(db.Name), CShort(fileId), pages, If(fileId = 1, pages, 1), pages, pages})
        sc.Emit(rs)
        EmitDone(sc, 1, True)
        sc.Emit(New InfoItem With {.Number = 2528, .Severity = 10, .Message = "DBCC execution completed. If DBCC printed error messages, contact your system administrator."})
    End Sub
End Class
