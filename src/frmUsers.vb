' Maintains user accounts in a data entry form built on the shared frmDataEntry base, which runs
' navigation and saving through stored procedures configured at load. The base class raises events
' that this class handles: NewRecord marks a new user, Saving sets the initial password, and
' NewRecordAdded copies the saved user to related databases. When the related-databases setting is
' on, the field dt holds one connection string per database. After a new user is saved or a
' password is reset, the stored row is read back from the main database and written to each of
' those databases.
Imports Common
Imports Common.clsCommon
Imports Utilities.clsLanguage
Public Class frmUsers
    Inherits Common.frmDataEntry
    ''' <summary>
    ''' True from NewRecord until the next position change, so Saving writes an initial password
    ''' only for an unsaved new user.
    ''' </summary>
    Dim newUser As Boolean
    Dim ClsL As New Utilities.clsLanguage
    Const FrmID As Int16 = 5
    ''' <summary>
    ''' Read once at load; when False, nothing is copied to other databases.
    ''' </summary>
    Private HasRelatedDataBases As Boolean
    ''' <summary>
    ''' Holds rows from cmnRelatedConnections, each with a DataConnection string; stays empty unless
    ''' related databases are enabled.
    ''' </summary>
    Dim dt As New DataTable

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmUsers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The data source password is appended here, so the navigation procedures and the
            ' reset-password commands on cnPririnor connect with it.
            cnPririnor.ConnectionString = cnPririnor.ConnectionString + ";password=" + clsCommon.SystemSettings.DataSourcePassword
            CheckSettings()
            If clsCommon.SystemSettings.CurentLanguage = Language.English Then
                ClsL.CurrentLanguage = clsCommon.SystemSettings.CurentLanguage
                ClsL.SystemNo = 20000
                ClsL.CurrentForm = FrmID
                ' Translates the form's controls first; the lines after it override texts and set
                ' Tag hints.
                ClsL.Convert(Me, False)
                btnResetPassword.Text = "Reset Password"
                txtUserNameAr.Tag = "Insert Name In Arabic"
                txtUserNamEn.Tag = "Insert Name In English"
                txtUserId.Tag = "Insert Uset Name"
            End If
            ' Loads the branch lookup data before the first record is shown.
            daBranches.Fill(dsLookup)
            ' The base class needs these procedure names, adapter, data set and key field before
            ' MoveFirst can load a record.
            TableName = "cmnUsers_select"
            Me.DataAdapter = daUsers
            Me.DataSet = dsUsers
            Me.Connection = cnPririnor
            Me.MoveFirstProcedure = "cmnUsers_MoveFirst"
            Me.MovePreviousProcedure = "cmnUsers_MovePrevious"
            Me.MoveNextProcedure = "cmnUsers_MoveNext"
            Me.MoveLastProcedure = "cmnUsers_MoveLast"
            Me.DataSourceTableName = "cmnUsers"
            Me.IdFieldName = "id"


            Try
                Dim cls As New clsCommon
                cls.Connection = cnPririnor
                ' Uses the Value column of the first returned row as the flag.
                HasRelatedDataBases = cls.GetSettings(5, clsCommon.SystemSettings.DefaultMarketID, 305, Nothing, False, True).Rows(0)("Value")
                ' Any error here is swallowed so the form still loads; if the setting read fails
                ' the flag stays False, and if only the connection query fails dt stays empty and
                ' later copy loops do nothing.
                If HasRelatedDataBases Then
                    Dim cmd As New SqlClient.SqlCommand
                    Dim da As New SqlClient.SqlDataAdapter
                    cmd.Connection = cnPririnor
                    cmd.CommandText = "SELECT * FROM cmnRelatedConnections"
                    da.SelectCommand = cmd
                    da.Fill(dt)
                End If
            Catch ex As Exception

            End Try

            Me.MoveFirst()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub frmUsers_NewRecord() Handles Me.NewRecord
        ' This local table shadows the field dt that holds the related connections.
        Dim dt As DataTable
        ' The first row supplies the level and word number for the new user; an empty result would
        ' throw here.
        dt = CurrentUser.GetNewUserLevel
        lblPassword.Text = ""
        lblUserLevel.Text = dt.Rows(0).Item("userLevel")
        lblWordNumber.Text = dt.Rows(0).Item("wordNumber")
        dtExpiry.Text = ""
        txtUserId.Enabled = True
        newUser = True
    End Sub

    Private Sub frmUsers_BeforeSave(ByRef Cancel As Boolean, ByVal Status As Common.frmDataEntry.RecordState, ByRef mode As Common.frmDataEntry.UpdateMode) Handles Me.BeforeSave

    End Sub

    Private Sub frmUsers_Saving(ByRef Cancel As Boolean) Handles Me.Saving
        ' A new user's first password is the encrypted form of their own user ID.
        If newUser Then lblPassword.Text = CurrentUser.Encrypt(txtUserId.Text)
    End Sub

    Private Sub frmUsers_PositionChanged(ByVal currentPosition As Integer) Handles Me.PositionChanged

        ' Leaving the record locks the user ID so an existing login name is not edited.
        newUser = False
        txtUserId.Enabled = False
    End Sub

    Private Sub btnResetPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPassword.Click
        Try
            Dim pass As String
            If clsCommon.SystemSettings.CurentLanguage = Language.Arabic Then
                ' The prompt language follows the system setting; the English branch asks for the
                ' same input.
                pass = InputBox("ادخل كلمة المرور الجديد")
            Else
                pass = InputBox("Enter the new password")
            End If

            ' InputBox returns an empty string on Cancel as well as on blank input, so both abort;
            ' Finally still runs, and closing a closed connection does nothing.
            If pass = "" Then Exit Sub
            Dim cls As New clsSecurity
            Dim cmd As New SqlClient.SqlCommand
            cls.Connection = cnPririnor
            ' If validation fails the method ends silently, with nothing written.
            If cls.ValidatePassword(txtUserId.Text, pass) Then
                cnPririnor.Open()
                cmd.Connection = cnPririnor
                Dim sql As String = "UPDATE cmnUsers SET password = @password,"
                sql = sql & " passwordExpiryDate = @passwordExpiryDate"
                sql = sql & " WHERE userId = @user"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.Add(New SqlClient.SqlParameter("@user", txtUserId.Text))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@password", cls.Encrypt(pass)))
                ' The expiry date is set to the system's current date with the time part removed.
                cmd.Parameters.Add(New SqlClient.SqlParameter("@passwordExpiryDate", clsCommon.SystemSettings.CurrentDate.Date))
                cmd.ExecuteNonQuery()
                ' Records the new password in the history table; the values are positional, so
                ' their order must match the table's column order.
                sql = "INSERT INTO cmnPasswords VALUES(@userId,@password,@date)"
                cmd.CommandText = sql
                cmd.Parameters.Clear()
                cmd.Parameters.Add(New SqlClient.SqlParameter("@userId", cls.GetUserId(txtUserId.Text, Nothing)))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@password", cls.Encrypt(pass)))
                cmd.Parameters.Add(New SqlClient.SqlParameter("@Date", Date.Now()))
                cmd.ExecuteNonQuery()
                ' Runs after both local writes, so the row read back from the main database
                ' already carries the new encrypted password.
                If HasRelatedDataBases Then UpdateOtherDataBaseUsers()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cnPririnor.Close()
        End Try
    End Sub

    Private Sub frmUsers_RecordUpdated(ByVal id As Integer, ByVal mode As Common.frmDataEntry.UpdateMode) Handles Me.RecordUpdated
        txtUserId.Enabled = False

    End Sub

    Private Sub btnActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActive.Click
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim da As New SqlClient.SqlDataAdapter
            Dim dt As New DataTable
            Try
                cmd.Connection = cnPririnor
                ' Joins session rows to users and turns the Active flag into a readable status for
                ' display.
                cmd.CommandText = "SELECT     cmnUsers.fullNameAr as [Name], cmnUsers.userId, CONVERT(nvarchar, cmnActiveUsers.LoginDate) " & _
                                   "AS LoginDate, CASE WHEN cmnActiveUsers.Active = 1 THEN 'Active' ELSE 'Logged Out' END AS Status " & _
                                   "FROM cmnActiveUsers INNER JOIN " & _
                                   "cmnUsers ON cmnActiveUsers.UserID = cmnUsers.id"
                da.SelectCommand = cmd
                da.Fill(dt)

                Dim frm As New Common.frmGridShow
                frm.DataTable = dt
                frm.GridIsReadOnly = True
                frm.ShowDialog()

            Catch ex As Exception
                ' Rethrown to the outer handler, which shows the message.
                Throw ex
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called during load before the base class is configured; a missing setting row hides the
    ''' active-users button.
    ''' </summary>
    Private Sub CheckSettings()

        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim da As New SqlClient.SqlDataAdapter
            Dim dt As New DataTable

            cmd.Connection = cnPririnor
            cmd.CommandText = "Select [Value] FROM cmnSettings Where [Group]=5 and item=340"
            da.SelectCommand = cmd
            da.Fill(dt)
            If dt.Rows.Count > 0 Then
                btnActive.Visible = dt.Rows(0).Item("Value")
            Else
                btnActive.Visible = False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the main save, so GetCurrentUserDetails finds the new row and the same encrypted
    ''' password, level and word number are inserted everywhere. Names and branch come from the form
    ''' controls.
    ''' </summary>
    Private Function AddOtherDataBaseUsers() As Boolean
        Dim cn As New SqlClient.SqlConnection
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim dr As DataRow
            Dim dt1 As New DataTable
            ' dt1 is used so the field dt, which holds the connection list, stays visible in the
            ' loop below.
            dt1 = GetCurrentUserDetails(txtUserId.Text)
            If dt1.Rows.Count > 0 Then

                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "cmnUsers_Insert"
                cmd.Parameters.Add("@fullNameAr", txtUserNameAr.Text)
                cmd.Parameters.Add("@fullNameEn", txtUserNamEn.Text)
                cmd.Parameters.Add("@userId", txtUserId.Text)
                cmd.Parameters.Add("@password", CStr(dt1.Rows(0).Item("password")))
                cmd.Parameters.Add("@passwordExpiryDate", CDate(dt1.Rows(0).Item("passwordExpiryDate")))
                cmd.Parameters.Add("@userLevel", CInt(dt1.Rows(0).Item("userLevel")))
                cmd.Parameters.Add("@wordNumber", CInt(dt1.Rows(0).Item("wordNumber")))
                cmd.Parameters.Add("@Branch", cmbBranch.SelectedValue)
                ' One connection object is reused: it is closed after each database so its
                ' connection string can be changed. The first failure stops the loop, so the
                ' databases after it are skipped.
                For Each dr In dt.Rows
                    cn.ConnectionString = dr("DataConnection") & ";password=" & clsCommon.SystemSettings.DataSourcePassword
                    cmd.Connection = cn
                    cn.Open()
                    cmd.ExecuteNonQuery()
                    cn.Close()
                Next

            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' A database that fails leaves its connection open, so it is closed here.
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Uses its own connection so the open state of cnPririnor is untouched; Fill opens and closes
    ''' it. An unknown user gives an empty table, which callers check before reading row 0.
    ''' </summary>
    Private Function GetCurrentUserDetails(ByVal UserID As String) As DataTable
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim da As New SqlClient.SqlDataAdapter
            Dim dt As New DataTable
            Dim cn As New SqlClient.SqlConnection
            cn.ConnectionString = cnPririnor.ConnectionString
            cn.ConnectionString = cn.ConnectionString + ";password=" + clsCommon.SystemSettings.DataSourcePassword
            cmd.Connection = cn
            cmd.CommandText = "SELECT cmnUsers.* FROM cmnUsers WHERE (userId = @userId)"
            cmd.Parameters.Add("@userId", UserID)
            da.SelectCommand = cmd
            da.Fill(dt)

            Return dt
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Mirrors AddOtherDataBaseUsers but issues an UPDATE keyed on userId, so a database without
    ''' that user has no row changed.
    ''' </summary>
    Private Function UpdateOtherDataBaseUsers() As Boolean
        Dim cn As New SqlClient.SqlConnection
        Try
            Dim cmd As New SqlClient.SqlCommand
            Dim dr As DataRow
            Dim dt1 As New DataTable
            dt1 = GetCurrentUserDetails(txtUserId.Text)
            If dt1.Rows.Count > 0 Then
                cmd.CommandType = CommandType.Text
                cmd.CommandText = "UPDATE cmnUsers SET fullNameAr =@fullNameAr, fullNameEn =@fullNameEn, password =@password, " & _
                                  "passwordExpiryDate =@passwordExpiryDate, userLevel =@userLevel, wordNumber =@wordNumber, " & _
                                  "Branch =@Branch "
                cmd.CommandText = cmd.CommandText + "WHERE (userId = @userId)"
                cmd.Parameters.Add("@fullNameAr", txtUserNameAr.Text)
                cmd.Parameters.Add("@fullNameEn", txtUserNamEn.Text)
                cmd.Parameters.Add("@userId", txtUserId.Text)
                cmd.Parameters.Add("@password", CStr(dt1.Rows(0).Item("password")))
                cmd.Parameters.Add("@passwordExpiryDate", CDate(dt1.Rows(0).Item("passwordExpiryDate")))
                cmd.Parameters.Add("@userLevel", CInt(dt1.Rows(0).Item("userLevel")))
                cmd.Parameters.Add("@wordNumber", CInt(dt1.Rows(0).Item("wordNumber")))
                cmd.Parameters.Add("@Branch", cmbBranch.SelectedValue)

                For Each dr In dt.Rows
                    cn.ConnectionString = dr("DataConnection") & ";password=" & clsCommon.SystemSettings.DataSourcePassword
                    cmd.Connection = cn
                    cn.Open()
                    cmd.ExecuteNonQuery()
                    cn.Close()
                Next

            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' A database that fails leaves its connection open, so it is closed here.
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Raised by the base class after a new record is inserted; errors from the other databases are
    ''' shown but do not undo the main save.
    ''' </summary>
    Private Sub frmUsers_NewRecordAdded() Handles Me.NewRecordAdded
        Try
            If HasRelatedDataBases Then
                AddOtherDataBaseUsers()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
