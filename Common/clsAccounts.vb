''' <summary>
''' The chart of accounts (accAccounts). Nodes and posting accounts are rows of the same table: a
''' node is an account whose [Level] is lower than the number of levels, and the posting accounts
''' are on the last level.
''' </summary>
Public Class clsAccounts

    Private mLevels As Integer
    Private mConnection As SqlClient.SqlConnection

    ''' <summary>
    ''' Levels is the number of account levels and cn the connection to read with. The other
    ''' arguments are accepted as the callers pass them and not used.
    ''' </summary>
    Public Sub New(ByVal Levels As Integer, ByVal cn As SqlClient.SqlConnection, ByVal FileDate As Date, ByVal Separator As String, _
                   ByVal a5 As Object, ByVal a6 As Object, ByVal a7 As Object, ByVal a8 As Object, ByVal a9 As Object, _
                   ByVal a10 As Object, ByVal a11 As Object, ByVal a12 As Object, ByVal a13 As Object, ByVal a14 As Object, _
                   ByVal a15 As Object, ByVal a16 As Object, ByVal a17 As Object)
        MyBase.New()
        mLevels = Levels
        mConnection = cn
    End Sub

    ''' <summary>
    ''' The accounts of each level in the tables "level1" to "levelN". Every table has the same 14
    ''' columns: 0 NameAr, 1 Account, 2 ShortNameAr, 3 NameEn, 4 ShortNameEn, 5 Currency, 6 Parent,
    ''' 7 Level, 8 AccountNumber, 9 fileDate, 10 accountClassification, 11 accountNature,
    ''' 12 ParentNumber, 13 ParentName.
    ''' </summary>
    Public Function GetDataset() As DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dtAll As New DataTable
        Dim ds As New DataSet
        Dim sql As String
        sql = "SELECT a.NameAr, a.Account, a.ShortNameAr, a.NameEn, a.ShortNameEn, a.Currency, a.Parent, a.[Level], "
        sql &= "a.AccountNumber, a.fileDate, a.accountClassification, a.accountNature, "
        sql &= "p.AccountNumber AS ParentNumber, p.NameAr AS ParentName "
        sql &= "FROM accAccounts a LEFT JOIN accAccounts p ON a.Parent = p.Account "
        sql &= "ORDER BY a.AccountNumber"
        cmd.CommandText = sql
        cmd.Connection = mConnection
        da.SelectCommand = cmd
        da.Fill(dtAll)

        For i As Integer = 1 To mLevels
            Dim dt As DataTable = dtAll.Clone()
            dt.TableName = "level" & i
            For Each dr As DataRow In dtAll.Select("Level = " & i, "AccountNumber")
                dt.ImportRow(dr)
            Next
            ds.Tables.Add(dt)
        Next
        Return ds
    End Function

    Public Function GetLevelCount(ByVal trans As SqlClient.SqlTransaction) As Integer
        Return mLevels
    End Function

    ''' <summary>True for a node, False for a posting account. Throws for an unknown number.</summary>
    Public Function IsNode(ByVal AccountNumber As String) As Boolean
        Dim level As Object = GetValue("SELECT [Level] FROM accAccounts WHERE AccountNumber = @AccountNumber", "@AccountNumber", CStr(AccountNumber))
        If level Is Nothing OrElse IsDBNull(level) Then
            Throw New Exception("Invalid Account")
        End If
        Return CInt(level) < mLevels
    End Function

    Public Function GetNodeId(ByVal AccountNumber As String) As Integer
        Return GetAccountId(AccountNumber, False)
    End Function

    Public Function GetNodeAccountName(ByVal NodeId As String) As String
        Return GetAccountName(CInt(Val(NodeId)))
    End Function

    Public Function GetNodeAccountNumber(ByVal NodeId As String) As String
        Return GetAccountNumber(CInt(Val(NodeId)))
    End Function

    Public Function GetNodeLevel(ByVal AccountId As Integer, ByVal trans As SqlClient.SqlTransaction) As Integer
        Return ToInteger(GetValue("SELECT [Level] FROM accAccounts WHERE Account = @Account", "@Account", AccountId))
    End Function

    Public Function GetAccountId(ByVal AccountNumber As String, ByVal b As Boolean) As Integer
        Return ToInteger(GetValue("SELECT Account FROM accAccounts WHERE AccountNumber = @AccountNumber", "@AccountNumber", CStr(AccountNumber)))
    End Function

    ''' <summary>The Account id of the parent node (0 at level 1).</summary>
    Public Function GetAccountParent(ByVal AccountNumber As String) As Integer
        Return ToInteger(GetValue("SELECT Parent FROM accAccounts WHERE AccountNumber = @AccountNumber", "@AccountNumber", CStr(AccountNumber)))
    End Function

    ''' <summary>The account name in the interface language, "" for an unknown account.</summary>
    Public Function GetAccountName(ByVal AccountId As Integer) As String
        Dim sql As String
        If clsCommon.SystemSettings.CurentLanguage = 0 Then
            sql = "SELECT NameAr FROM accAccounts WHERE Account = @Account"
        Else
            sql = "SELECT NameEn FROM accAccounts WHERE Account = @Account"
        End If
        Return ToText(GetValue(sql, "@Account", AccountId))
    End Function

    Public Function GetAccountNumber(ByVal AccountId As Integer) As String
        Return ToText(GetValue("SELECT AccountNumber FROM accAccounts WHERE Account = @Account", "@Account", AccountId))
    End Function

    ' The first column of the first row, or Nothing when there is no row.
    Private Function GetValue(ByVal sql As String, ByVal ParameterName As String, ByVal ParameterValue As Object) As Object
        Dim cmd As New SqlClient.SqlCommand
        Dim opened As Boolean = False
        Try
            cmd.Connection = mConnection
            cmd.CommandText = sql
            cmd.Parameters.Add(New SqlClient.SqlParameter(ParameterName, ParameterValue))
            If mConnection.State = ConnectionState.Closed Then
                mConnection.Open()
                opened = True
            End If
            Return cmd.ExecuteScalar()
        Finally
            If opened Then mConnection.Close()
        End Try
    End Function

    Private Function ToInteger(ByVal value As Object) As Integer
        If value Is Nothing OrElse IsDBNull(value) Then Return 0
        Return CInt(value)
    End Function

    Private Function ToText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

End Class
