' The SQL Server stand-in's engine: the databases of the data folder (one SQLite file each,
' master included), the SQL logins kept in master, and the sessions. One lock serialises the
' batches of all sessions.

Public Class Engine
    Friend ReadOnly SyncRoot As New Object
    Private ReadOnly folder As String
    Private ReadOnly databases As New Dictionary(Of String, DbFile)(StringComparer.OrdinalIgnoreCase)
    Private Const FileExtension As String = ".sqlite"

    Public Sub New(ByVal dataFolder As String, ByVal saPassword As String)
        folder = Path.GetFullPath(dataFolder)
        Directory.CreateDirectory(folder)
        For Each f As String In Directory.GetFiles(folder, "*" & FileExtension)
            Dim name As String = Path.GetFileNameWithoutExtension(f)
            databases(name) = New DbFile(name, f)
        Next
        Dim master As DbFile = If(FindDb("master"), CreateDatabase("master"))
        ' Each start sets the sa password again from the setting, unlike SQL Server, which keeps a
        ' login's password across restarts.
        master.Execute("CREATE TABLE IF NOT EXISTS __logins (name TEXT NOT NULL PRIMARY KEY COLLATE NOCASE, password TEXT NOT NULL)")
        ' The sa password is the stand-in's setting.
        master.Execute("INSERT OR REPLACE INTO __logins (name, password) VALUES ('sa', @p)", New Dictionary(Of String, Object) From {{"@p", saPassword}})
        ' The parser's first use is slow (loading and compiling it); do that before the first client.
        Threading.ThreadPool.QueueUserWorkItem(Sub(state) SqlParsing.Parse("SELECT 1"))
    End Sub

    Friend Function FindDb(ByVal name As String) As DbFile
        Dim db As DbFile = Nothing
        If databases.TryGetValue(name, db) Then Return db
        Return Nothing
    End Function

    Friend Function CreateDatabase(ByVal name As String) As DbFile
        If name.Length = 0 OrElse name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse name.StartsWith(".") Then
            Throw New TsqlError(1801, "The stand-in cannot keep a database named '" & name & "'.")
        End If
        Dim db As New DbFile(name, Path.Combine(folder, name & FileExtension))
        databases(name) = db
        db.Open()
        Return db
    End Function

    Private Sub DropDatabase(ByVal name As String)
        Dim db As DbFile = FindDb(name)
        If db Is Nothing Then Return
        db.Close()
        For Each f As String In {db.Path, db.Path & "-wal", db.Path & "-shm"}
            If File.Exists(f) Then File.Delete(f)
        Next
        databases.Remove(name)
    End Sub

    ''' <summary>master is 1; the others follow in name order from 5, as user databases do.</summary>
    Friend Function DbId(ByVal name As String) As Short
        If String.Equals(name, "master", StringComparison.OrdinalIgnoreCase) Then Return 1
        Dim names As List(Of String) = databases.Keys.Where(Function(n) Not String.Equals(n, "master", StringComparison.OrdinalIgnoreCase)).OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase).ToList()
        ' SQL Server fixes a database's id when it is created, but here ids follow the current
        ' names: with databases A and C, C is 6, and creating B makes C 7.
        Return CShort(5 + names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase)))
    End Function

    Public Function CheckLogin(ByVal user As String, ByVal password As String) As Boolean
        SyncLock SyncRoot
            Dim stored As Object = FindDb("master").Scalar("SELECT password FROM __logins WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", If(user, "")}})
            Return stored IsNot Nothing AndAlso Not IsNull(stored) AndAlso String.Equals(CStr(stored), If(password, ""), StringComparison.Ordinal)
        End SyncLock
    End Function

    Public Function DatabaseExists(ByVal name As String) As Boolean
        SyncLock SyncRoot
            Return name IsNot Nothing AndAlso FindDb(name) IsNot Nothing
        End SyncLock
    End Function

    ''' <summary>Runs a script split at GO lines, unless the database it creates already exists.
    ''' On an error the half-made database is removed again and the errors are thrown.</summary>
    Public Sub RunScript(ByVal scriptPath As String)
        Dim text As String = File.ReadAllText(scriptPath)
        Dim created As String = Nothing
        Dim m As Match = Regex.Match(text, "^\s*CREATE\s+DATABASE\s+(\[(?:[^\]]|\]\])+\]|[^\s;]+)", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        If m.Success Then
            created = m.Groups(1).Value
            If created.StartsWith("[") Then created = created.Substring(1, created.Length - 2).Replace("]]", "]")
            If DatabaseExists(created) Then Return
        End If
        Dim errors As New List(Of String)
        ' Only a bare GO line ends a batch; a GO with a repeat count, which sqlcmd accepts, is not
        ' split on.
        Dim batches As String() = Regex.Split(text, "^[ \t]*GO[ \t]*\r?$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Dim s As Session = OpenSession("master")
        For i As Integer = 0 To batches.Length - 1
            Dim number As Integer = i + 1
            s.ExecuteBatch(batches(i), Sub(item As BatchItem)
                                           Dim e As ErrorItem = TryCast(item, ErrorItem)
                                           If e IsNot Nothing Then errors.Add("batch " & number & ", line " & e.LineNumber & ": Msg " & e.Number & ": " & e.Message)
                                       End Sub)
        Next
        s.Close()
        If errors.Count > 0 Then
            SyncLock SyncRoot
                If created IsNot Nothing Then DropDatabase(created)
            End SyncLock
            Throw New Exception("The script " & scriptPath & " failed:" & Environment.NewLine & String.Join(Environment.NewLine, errors))
        End If
    End Sub

    Public Function OpenSession(ByVal database As String) As Session
        SyncLock SyncRoot
            Dim db As DbFile = If(database Is Nothing, Nothing, FindDb(database))
            If db Is Nothing Then Throw New Exception("Cannot open database """ & database & """ requested by the login. The login failed.")
            Return New Session(Me, db.Name)
        End SyncLock
    End Function
End Class
