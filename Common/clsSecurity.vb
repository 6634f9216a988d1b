''' <summary>
''' The user of a session and the security helpers the screens call. UserId is the login
''' (cmnUsers.userId). The database methods work on Connection; they open it only when it is closed
''' and close only what they opened, because some screens hand it over already open.
''' </summary>
Public Class clsSecurity

    Private mUserId As String
    Private mConnection As SqlClient.SqlConnection

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property UserId() As String
        Get
            Return mUserId
        End Get
        Set(ByVal Value As String)
            mUserId = Value
        End Set
    End Property

    Public Property Connection() As SqlClient.SqlConnection
        Get
            Return mConnection
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mConnection = Value
        End Set
    End Property

#Region "Passwords"

    ''' <summary>
    ''' The stored form of a password: the SHA-1 hash of the UTF-16 text as 40 upper-case hex digits.
    ''' </summary>
    Public Function Encrypt(ByVal Text As String) As String
        Dim sha As New System.Security.Cryptography.SHA1Managed
        Dim hash() As Byte = sha.ComputeHash(System.Text.Encoding.Unicode.GetBytes(Text))
        Dim result As New System.Text.StringBuilder
        For Each b As Byte In hash
            result.Append(b.ToString("X2"))
        Next
        Return result.ToString
    End Function

    ''' <summary>
    ''' Checks a new password against the rules of cmnSecuritySettings group 1: item 1 minimum
    ''' length, item 4 letters and digits both required, item 5 no reuse of the user's earlier
    ''' passwords (cmnPasswords) nor of the current one. A broken rule is shown and False returned.
    ''' </summary>
    Public Function ValidatePassword(ByVal Login As String, ByVal Password As String) As Boolean
        Dim Arabic As Boolean = (clsCommon.SystemSettings.CurentLanguage = 0)
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        Dim dr() As DataRow
        Dim opened As Boolean = OpenConnection(mConnection)
        Try
            cmd.Connection = mConnection
            cmd.CommandText = "SELECT Item, [Value] FROM cmnSecuritySettings WHERE [Group] = 1"
            da.SelectCommand = cmd
            da.Fill(dt)

            ' Item 1: minimum length.
            dr = dt.Select("Item = 1")
            If dr.Length > 0 AndAlso Not IsDBNull(dr(0)("Value")) Then
                Dim MinLength As Integer = CInt(Val(dr(0)("Value")))
                If Len(Password) < MinLength Then
                    If Arabic Then
                        MessageBox.Show("يجب ألا يقل طول كلمة المرور عن " & MinLength & " أحرف")
                    Else
                        MessageBox.Show("The password must be at least " & MinLength & " characters long")
                    End If
                    Return False
                End If
            End If

            ' Item 4: letters and digits are both required.
            If IsSet(dt, 4) Then
                Dim HasLetter As Boolean = False
                Dim HasDigit As Boolean = False
                For Each c As Char In Password
                    If Char.IsLetter(c) Then HasLetter = True
                    If Char.IsDigit(c) Then HasDigit = True
                Next
                If Not (HasLetter And HasDigit) Then
                    If Arabic Then
                        MessageBox.Show("يجب أن تحتوي كلمة المرور على حروف وأرقام")
                    Else
                        MessageBox.Show("The password must contain both letters and digits")
                    End If
                    Return False
                End If
            End If

            ' Item 5: no reuse of the current password or of an earlier one.
            If IsSet(dt, 5) Then
                Dim Used As Integer
                cmd.Parameters.Clear()
                cmd.CommandText = "SELECT COUNT(*) FROM cmnUsers WHERE userId = @userId AND password = @password"
                cmd.Parameters.Add(New SqlClient.SqlParameter("@userId", Login))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@password", Encrypt(Password)))
                Used = CInt(cmd.ExecuteScalar())
                cmd.CommandText = "SELECT COUNT(*) FROM cmnPasswords INNER JOIN cmnUsers ON cmnPasswords.userId = cmnUsers.id WHERE cmnUsers.userId = @userId AND cmnPasswords.password = @password"
                Used += CInt(cmd.ExecuteScalar())
                If Used > 0 Then
                    If Arabic Then
                        MessageBox.Show("كلمة المرور هذه استخدمت من قبل، الرجاء اختيار كلمة مرور جديدة")
                    Else
                        MessageBox.Show("This password has been used before. Please choose a new password")
                    End If
                    Return False
                End If
            End If

            Return True
        Finally
            If opened Then mConnection.Close()
        End Try
    End Function

    ' A flag of cmnSecuritySettings group 1 is set when its row holds a non-zero value.
    Private Function IsSet(ByVal dt As DataTable, ByVal Item As Integer) As Boolean
        Dim dr() As DataRow = dt.Select("Item = " & Item)
        If dr.Length = 0 OrElse IsDBNull(dr(0)("Value")) Then Return False
        Return Val(dr(0)("Value")) <> 0
    End Function

#End Region

#Region "Users"

    ''' <summary>cmnUsers.id of the login. Throws when there is no such user.</summary>
    Public Function GetUserId(ByVal Login As String, ByVal trans As SqlClient.SqlTransaction) As Integer
        Return FindUserId(Login, mConnection, trans)
    End Function

    Private Function FindUserId(ByVal Login As String, ByVal cn As SqlClient.SqlConnection, ByVal trans As SqlClient.SqlTransaction) As Integer
        Dim cmd As New SqlClient.SqlCommand
        Dim result As Object
        If Not trans Is Nothing Then cn = trans.Connection
        Dim opened As Boolean = OpenConnection(cn)
        Try
            cmd.Connection = cn
            cmd.Transaction = trans
            cmd.CommandText = "SELECT id FROM cmnUsers WHERE userId = @userId"
            cmd.Parameters.Add(New SqlClient.SqlParameter("@userId", CStr(Login)))
            result = cmd.ExecuteScalar()
        Finally
            If opened Then cn.Close()
        End Try
        If result Is Nothing OrElse IsDBNull(result) Then
            If clsCommon.SystemSettings.CurentLanguage = 0 Then
                Throw New Exception("المستخدم " & Login & " غير موجود")
            Else
                Throw New Exception("The user " & Login & " does not exist")
            End If
        End If
        Return CInt(result)
    End Function

    ''' <summary>The full name of the login in the interface language, "" when there is none.</summary>
    Public Function GetUserFullName(ByVal Login As String, ByVal trans As SqlClient.SqlTransaction) As String
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        cmd.Connection = mConnection
        If Not trans Is Nothing Then cmd.Connection = trans.Connection
        cmd.Transaction = trans
        cmd.CommandText = "SELECT fullNameAr, fullNameEn FROM cmnUsers WHERE userId = @userId"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@userId", CStr(Login)))
        da.SelectCommand = cmd
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return ""
        Dim name As Object
        If clsCommon.SystemSettings.CurentLanguage = 0 Then
            name = dt.Rows(0)("fullNameAr")
        Else
            name = dt.Rows(0)("fullNameEn")
        End If
        If IsDBNull(name) Then Return ""
        Return CStr(name)
    End Function

    ''' <summary>
    ''' The level bit and word of a new user: the pair after the highest (wordNumber, userLevel) in
    ''' cmnUsers. The level doubles from 1 to 2^30 inside a word, then the next word starts at 1.
    ''' One row with the columns userLevel and wordNumber.
    ''' </summary>
    Public Function GetNewUserLevel() As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dtLast As New DataTable
        cmd.Connection = mConnection
        cmd.CommandText = "SELECT TOP 1 wordNumber, userLevel FROM cmnUsers WHERE wordNumber IS NOT NULL AND userLevel IS NOT NULL ORDER BY wordNumber DESC, userLevel DESC"
        da.SelectCommand = cmd
        da.Fill(dtLast)

        Dim level As Integer = 1
        Dim word As Integer = 1
        If dtLast.Rows.Count > 0 Then
            Dim lastLevel As Integer = CInt(dtLast.Rows(0)("userLevel"))
            word = CInt(dtLast.Rows(0)("wordNumber"))
            ' 2^30 is the highest level that fits an Integer; after it the next word begins.
            If lastLevel >= 1073741824 Then
                word += 1
            ElseIf lastLevel >= 1 Then
                level = lastLevel * 2
            End If
        End If

        Dim dt As New DataTable
        dt.Columns.Add("userLevel", GetType(Integer))
        dt.Columns.Add("wordNumber", GetType(Integer))
        dt.Rows.Add(New Object() {level, word})
        Return dt
    End Function

    ''' <summary>The interfaceLanguage of any cmnPrivilages row of the user, 0 when there is none.</summary>
    Public Function GetUserInterfaceLanguage(ByVal UserId As Integer) As Integer
        Dim cmd As New SqlClient.SqlCommand
        Dim result As Object
        Dim opened As Boolean = OpenConnection(mConnection)
        Try
            cmd.Connection = mConnection
            cmd.CommandText = "SELECT TOP 1 interfaceLanguage FROM cmnPrivilages WHERE [user] = @user AND interfaceLanguage IS NOT NULL"
            cmd.Parameters.Add(New SqlClient.SqlParameter("@user", UserId))
            result = cmd.ExecuteScalar()
        Finally
            If opened Then mConnection.Close()
        End Try
        If result Is Nothing OrElse IsDBNull(result) Then Return 0
        Return CInt(result)
    End Function

#End Region

#Region "Privilages"

    ''' <summary>The cmnGroupPrivilages rows of the group: group, system, accessLevel.</summary>
    Public Function GetGroupPrivilages(ByVal GroupId As Integer) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        cmd.Connection = mConnection
        cmd.CommandText = "SELECT [group], system, accessLevel FROM cmnGroupPrivilages WHERE [group] = @group"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@group", GroupId))
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' True when the access level string grants the function of level Level in word Word. Word N
    ''' is the 8 hex digits Mid(acl, N*8-7, 8). Nothing, DBNull, "" or a missing word grant nothing.
    ''' </summary>
    Public Function PassLevel(ByVal AccessLevel As Object, ByVal Level As Double, ByVal Word As Integer) As Boolean
        If AccessLevel Is Nothing OrElse IsDBNull(AccessLevel) Then Return False
        If Word < 1 Then Return False
        Dim acl As String = CStr(AccessLevel)
        Dim w As String = Mid(acl, Word * 8 - 7, 8)
        If Len(w) < 8 Then Return False
        Return (CLng("&H" & w) And CLng(Level)) <> 0
    End Function

    ''' <summary>Overwrites Target from position Start with Replacement, as the Mid statement does.</summary>
    Public Sub ReplaceString(ByRef Target As String, ByVal Start As Integer, ByVal Replacement As String)
        Mid(Target, Start, Len(Replacement)) = Replacement
    End Sub

#End Region

#Region "Logs"

    ''' <summary>
    ''' Writes one row to cmnUserActions. Details is text, or a DataRow whose columns are written as
    ''' Name=Value joined with "۞". The row is written on this object's Connection, or on User's
    ''' when this one has none.
    ''' </summary>
    Public Sub AddLogFile(ByVal Details As Object, ByVal Action As String, ByVal User As clsSecurity, ByVal trans As SqlClient.SqlTransaction)
        Dim text As String
        If TypeOf Details Is DataRow Then
            Dim row As DataRow = CType(Details, DataRow)
            Dim parts As New System.Collections.Generic.List(Of String)
            For Each col As DataColumn In row.Table.Columns
                parts.Add(col.ColumnName & "=" & CStr(IIf(IsDBNull(row(col)), "", row(col))))
            Next
            text = String.Join("۞", parts.ToArray())
        ElseIf Details Is Nothing OrElse IsDBNull(Details) Then
            text = ""
        Else
            text = CStr(Details)
        End If

        Dim cn As SqlClient.SqlConnection = mConnection
        If cn Is Nothing Then cn = User.Connection
        If Not trans Is Nothing Then cn = trans.Connection

        Dim id As Integer = FindUserId(User.UserId, cn, trans)
        Dim cmd As New SqlClient.SqlCommand
        Dim opened As Boolean = OpenConnection(cn)
        Try
            cmd.Connection = cn
            cmd.Transaction = trans
            cmd.CommandText = "INSERT INTO cmnUserActions (actionType, details, userId, logDate) VALUES (@actionType, @details, @userId, @logDate)"
            cmd.Parameters.Add(New SqlClient.SqlParameter("@actionType", CStr(Action)))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@details", text))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@userId", id))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@logDate", Now))
            cmd.ExecuteNonQuery()
        Finally
            If opened Then cn.Close()
        End Try
    End Sub

    ''' <summary>Logs the action named by the form's Tag.</summary>
    Public Sub AddLogFile(ByVal frm As System.Windows.Forms.Form, ByVal User As clsSecurity, ByVal trans As SqlClient.SqlTransaction)
        AddLogFile(frm.Name, CStr(frm.Tag), User, trans)
    End Sub

    ''' <summary>
    ''' The cmnUserActions rows of one action type from FromDate to the end of ToDate, for one user
    ''' (cmnUsers.id) or for every user when UserId is 0.
    ''' </summary>
    Public Function GetUserActions(ByVal ActionType As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal UserId As Integer) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        Dim sql As String
        sql = "SELECT cmnUserActions.actionType AS [Action], cmnUsers.userId AS [User ID], "
        If clsCommon.SystemSettings.CurentLanguage = 0 Then
            sql &= "cmnUsers.fullNameAr AS [User Name], "
        Else
            sql &= "cmnUsers.fullNameEn AS [User Name], "
        End If
        sql &= "cmnUserActions.logDate AS [Date], cmnUserActions.details AS [Details] "
        sql &= "FROM cmnUserActions LEFT JOIN cmnUsers ON cmnUserActions.userId = cmnUsers.id "
        sql &= "WHERE cmnUserActions.actionType = @actionType AND cmnUserActions.logDate >= @fromDate AND cmnUserActions.logDate < @toDate "
        If UserId <> 0 Then
            sql &= "AND cmnUserActions.userId = @userId "
            cmd.Parameters.Add(New SqlClient.SqlParameter("@userId", UserId))
        End If
        sql &= "ORDER BY cmnUserActions.logDate"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@actionType", CStr(ActionType)))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fromDate", FromDate.Date))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@toDate", ToDate.Date.AddDays(1)))
        cmd.CommandText = sql
        cmd.Connection = mConnection
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>The entry log of one record: the rows of Log_TableName for RecordId.</summary>
    Public Function GetRecordLog(ByVal TableName As String, ByVal RecordId As String, ByVal b As Boolean) As DataTable
        Return RecordLog(TableName, RecordId, False, Nothing, Nothing)
    End Function

    ''' <summary>The entry log of one record between two dates.</summary>
    Public Function GetRecordLog(ByVal TableName As String, ByVal RecordId As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal b1 As Boolean, ByVal b2 As Boolean) As DataTable
        Return RecordLog(TableName, RecordId, True, FromDate, ToDate)
    End Function

    Private Function RecordLog(ByVal TableName As String, ByVal RecordId As String, ByVal ByDate As Boolean, ByVal FromDate As Date, ByVal ToDate As Date) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        Dim sql As String
        ' The name is one bracketed identifier, with any "]" in it doubled.
        sql = "SELECT recordId, logDate, userId, action FROM [Log_" & Replace(TableName, "]", "]]") & "] WHERE recordId = @id"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@id", CInt(RecordId)))
        If ByDate Then
            sql &= " AND logDate BETWEEN @fromDate AND @toDate"
            cmd.Parameters.Add(New SqlClient.SqlParameter("@fromDate", FromDate))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@toDate", ToDate))
        End If
        sql &= " ORDER BY logDate"
        cmd.CommandText = sql
        cmd.Connection = mConnection
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function

#End Region

    ' Opens cn when it is closed and tells whether it did, so the caller closes only what it opened.
    Private Function OpenConnection(ByVal cn As SqlClient.SqlConnection) As Boolean
        If cn.State = ConnectionState.Closed Then
            cn.Open()
            Return True
        End If
        Return False
    End Function

End Class
