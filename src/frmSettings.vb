' Loads the password rules stored as rows of group 1 in the security settings table and shows them
' on this form, then writes the edited values back. Each rule is a row keyed by its item number: 1
' to 3 are numeric text boxes and 4 and 5 are check boxes. Load sets up the shared connection,
' command and adapter and fills the table. Save relies on that setup, so Load must run first.
Imports System.Data.SqlClient
Imports System.Configuration
Public Class frmSettings
    Inherits Common.frmGeneralForm

#Region "Define Variables"

    ''' <summary>
    ''' These four objects are shared by Load and Save, and the connection string and select command
    ''' are only set in Load.
    ''' </summary>
    Private cn As New SqlConnection
    Private cm As New SqlCommand
    Private da As New SqlDataAdapter
    Private dt As New DataTable
    Dim configurationAppSettings As AppSettingsReader = New AppSettingsReader
    Dim ClsL As New Utilities.clsLanguage
    ''' <summary>
    ''' Passed to the language converter as the identifier of this form.
    ''' </summary>
    Private Const FrmID As Short = 3

#End Region

#Region "Set Security"
    Dim CommonUser As Common.clsSecurity
    ''' <summary>
    ''' Write-only, and the value is kept in CommonUser.
    ''' </summary>
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property
#End Region

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Controls are converted only when English is the current language, otherwise the form
        ' keeps its designed text.
        If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
            ClsL.CurrentLanguage = Common.clsCommon.SystemSettings.CurentLanguage
            ClsL.SystemNo = 20000
            ClsL.CurrentForm = FrmID
            ClsL.Convert(Me, False)
        End If

        ' The password is taken from the system settings and appended to the configured connection
        ' string.
        Dim strCon As String = CStr(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(String))) & _
            ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
        cn.ConnectionString = strCon
        cm.CommandType = CommandType.Text
        cm.CommandText = "SELECT * FROM cmnSecuritySettings WHERE [Group] = 1"
        cm.Connection = cn
        da.SelectCommand = cm
        ' Fill opens and closes the connection itself when it is closed.
        da.Fill(dt)

        Dim dr() As DataRow

        ' A missing item row leaves its control at its designed value.
        dr = dt.Select("Item = 1")
        If dr.Length > 0 Then
            txtMinLength.Text = dr(0)("Value")
        End If
        dr = dt.Select("Item = 2")
        If dr.Length > 0 Then
            txtPasswordChange.Text = dr(0)("Value")
        End If
        dr = dt.Select("Item = 3")
        If dr.Length > 0 Then
            txtExpiryInterval.Text = dr(0)("Value")
        End If
        dr = dt.Select("Item = 4")
        If dr.Length > 0 Then
            chkAlphaNumeric.Checked = dr(0)("Value")
        End If
        dr = dt.Select("Item = 5")
        If dr.Length > 0 Then
            chkUniquePassword.Checked = dr(0)("Value")
        End If

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The table is filled again so each Select below sees the rows that are already stored.
        da.Fill(dt)

        Try
            ' ExecuteNonQuery needs an open connection, unlike Fill.
            cn.Open()

            Dim sql As String
            Dim dr() As DataRow

            ' The item's row decides the statement: UPDATE when the row exists, otherwise INSERT.
            dr = dt.Select("Item = 1")
            If dr.Length > 0 Then
                sql = "UPDATE cmnSecuritySettings SET [value] = @value WHERE [Group] = 1 AND Item = 1"
            Else
                sql = "INSERT INTO cmnSecuritySettings([Group], Item, [Value]) VALUES(1, 1,@value)"
            End If

            ' The command is reused for every item, so clearing keeps exactly one @value
            ' parameter.
            cm.Parameters.Clear()
            cm.CommandText = sql
            ' Val reads only the leading number, so "8 chars" saves 8 and an empty box saves 0.
            cm.Parameters.Add(New SqlParameter("@value", Val(txtMinLength.Text)))
            cm.ExecuteNonQuery()

            dr = dt.Select("Item = 2")
            If dr.Length > 0 Then
                sql = "UPDATE cmnSecuritySettings SET [value] = @value WHERE [Group] = 1 AND Item = 2"
            Else
                sql = "INSERT INTO cmnSecuritySettings([Group], Item, [Value]) VALUES(1, 2,@value)"
            End If

            cm.Parameters.Clear()
            cm.CommandText = sql
            cm.Parameters.Add(New SqlParameter("@value", Val(txtPasswordChange.Text)))
            cm.ExecuteNonQuery()

            dr = dt.Select("Item = 3")
            If dr.Length > 0 Then
                sql = "UPDATE cmnSecuritySettings SET [value] = @value WHERE [Group] = 1 AND Item = 3"
            Else
                sql = "INSERT INTO cmnSecuritySettings([Group], Item, [Value]) VALUES(1, 3,@value)"
            End If

            cm.Parameters.Clear()
            cm.CommandText = sql
            cm.Parameters.Add(New SqlParameter("@value", Val(txtExpiryInterval.Text)))
            cm.ExecuteNonQuery()

            dr = dt.Select("Item = 4")
            If dr.Length > 0 Then
                sql = "UPDATE cmnSecuritySettings SET [value] = @value WHERE [Group] = 1 AND Item = 4"
            Else
                sql = "INSERT INTO cmnSecuritySettings([Group], Item, [Value]) VALUES(1, 4, @value)"
            End If

            cm.Parameters.Clear()
            cm.CommandText = sql
            ' The check box state is converted with Val before it is stored.
            cm.Parameters.Add(New SqlParameter("@value", Val(chkAlphaNumeric.Checked)))
            cm.ExecuteNonQuery()

            dr = dt.Select("Item = 5")
            If dr.Length > 0 Then
                sql = "UPDATE cmnSecuritySettings SET [value] = @value WHERE [Group] = 1 AND Item = 5"
            Else
                sql = "INSERT INTO cmnSecuritySettings([Group], Item, [Value]) VALUES(1, 5, @value)"
            End If

            cm.Parameters.Clear()
            cm.CommandText = sql
            cm.Parameters.Add(New SqlParameter("@value", Val(chkUniquePassword.Checked)))
            cm.ExecuteNonQuery()
        Finally
            ' An error on any save still closes the connection, so the next save can open it.
            cn.Close()
        End Try

    End Sub
End Class
