' A data-entry form for advanced-security records of type 5, each pairing a user with an account,
' built on the navigation and save machinery inherited from frmDataEntry. Load completes both
' connection strings, builds the accounts helper from a stored level count and caches customer
' nodes, then points the base form at its stored procedures and table and moves to the first
' record. The account box is filled by typing or through a Ctrl+F browser, and leaving it resolves
' the number into the hidden ID label and the name label. BeforeSave treats an empty name label as
' no valid account and cancels any save that is not a delete. PositionChanged and NewRecord keep
' the box and labels in step with the current record.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports Common
Public Class frmAdvancedSecurityST
    Inherits Common.frmDataEntry
    Dim clsCom As New clsCommon
    ''' <summary>
    ''' Created only in Load, so if Load fails before that point the account events below run
    ''' against Nothing.
    ''' </summary>
    Dim clsacc As clsAccounts
    ''' <summary>
    ''' Filled in Load and read in txtAccount_Leave to reject accounts whose parent is a customer
    ''' node.
    ''' </summary>
    Dim dtCustomerNodes As New DataTable
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Form & Controls Events"

    Private Sub frmAdvancedSecurityST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The password is appended here, so it must happen before any fill or navigation opens
            ' these connections.
            cnPririnor.ConnectionString &= ";password=" & clsCommon.SystemSettings.DataSourcePassword
            cn.ConnectionString &= ";password=" & clsCommon.SystemSettings.DataSourcePassword
            clsCom.Connection = cn
            ' Reads the Value column of the first row of setting (4, 1, 2). An empty result
            ' throws, and the catch below only shows the message, leaving clsacc unset.
            Dim intCountLevels As Integer = CInt(clsCom.GetSettings(4, 1, 2, Nothing, False, True).Rows(0).Item("Value"))
            clsacc = New clsAccounts(intCountLevels, cnPririnor, CDate(Now.Date.ToShortDateString), "/", 1, 0, 0, False, Nothing, 0, False, 0, 0, False, 0, False, False)
            dtCustomerNodes = clsCom.GetCustomersNodes(1, Nothing)

            ' Limits the type lookup to ID 5, the same type the browser query filters on.
            daTypes.SelectCommand.CommandText = "SELECT ID, NameAr, NameEn FROM cmnAdvancedSecurityTypes Where ID=5"
            daUsers.Fill(dsLookup, "cmnUsers_L")
            daTypes.Fill(dsLookup)
            ' The base form needs these names, procedures and the ID field set before MoveFirst,
            ' which uses them.
            Me.TableName = "cmnAdvancedSecurity_select"
            DataAdapter = daAdvancedSecurity
            Me.DataSet = dsAdvancedSecurity
            Connection = cnPririnor
            MoveFirstProcedure = "cmnAdvancedSecurity_MoveFirst_ST"
            MovePreviousProcedure = "cmnAdvancedSecurity_MovePrevious_ST"
            MoveNextProcedure = "cmnAdvancedSecurity_MoveNext_ST"
            MoveLastProcedure = "cmnAdvancedSecurity_MoveLast_ST"
            DataSourceTableName = "cmnAdvancedSecurity"
            IdFieldName = "id"
            Me.MoveFirst()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtAccount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAccount.KeyDown

        If e.Control = True AndAlso e.KeyCode = Keys.F Then
            Dim clsItem As New clsBrowserItems
            Dim dsAcc As New DataSet
            Dim dtAcc As New DataTable
            Dim brwAcc As New frmBrowser
            Dim widthAcc() As Integer = {300, 125}
            Dim cmbItem As String = ""
            dsAcc = clsacc.GetDataset
            ' Picks the deepest level table, for example "level4" when the count is 4. Clone
            ' copies only the schema, and the loop below imports the rows.
            dtAcc = dsAcc.Tables("level" & clsacc.GetLevelCount(Nothing)).Clone
            Dim drA As DataRow
            For Each drA In dsAcc.Tables("level" & clsacc.GetLevelCount(Nothing)).Rows
                dtAcc.ImportRow(drA)
            Next

            If clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                ' Column 8 holds the account number and column 0 the name.
                dtAcc.Columns(8).ColumnName = "رقم الحساب"
                dtAcc.Columns(0).ColumnName = "اسم الحساب"
            Else
                dtAcc.Columns(8).ColumnName = "Account Number"
                dtAcc.Columns(0).ColumnName = "Account Name"
            End If

            ' Removes columns in descending order so later indexes do not shift. This needs at
            ' least 14 columns and leaves name at index 0 and number at index 1, matching the
            ' widths 300 and 125.
            For i As Integer = 13 To 9 Step -1
                dtAcc.Columns.RemoveAt(i)
            Next
            For i As Integer = 7 To 1 Step -1
                dtAcc.Columns.RemoveAt(i)
            Next
            clsItem.BrowserDataTable = dtAcc
            clsItem.BrowserColumnsWidth = widthAcc
            clsItem.ComboItem = cmbItem
            Dim brwItems(0) As clsBrowserItems
            brwItems(0) = clsItem
            brwAcc.BrowserItems = brwItems
            Dim dr As DataRow
            dr = brwAcc.Browse
            If Not dr Is Nothing Then
                ' After the removals, index 1 is the account number.
                CType(sender, TextBox).Text = dr.Item(1)
            End If
        End If
    End Sub


    Private Sub txtAccount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAccount.Leave

        Try
            Dim blnIsNode As Boolean
            If txtAccount.Text <> "" Then
                Try
                    ' Any failure from IsNode is reported as an invalid account rather than as the
                    ' raw message.
                    blnIsNode = clsacc.IsNode(txtAccount.Text)
                Catch ex As Exception
                    MessageBox.Show("Invalid Account")
                    Me.lblAccountName.Text = ""
                    Exit Sub
                End Try
                ' Node accounts, meaning those that have children, are refused, so only leaf
                ' accounts get through.
                If blnIsNode Then
                    MessageBox.Show("Invalid Account")
                    Me.lblAccountName.Text = ""
                    Exit Sub
                End If

                'check that the account is not a customer
                Dim foundRows() As DataRow = dtCustomerNodes.Select("Node=" & clsacc.GetAccountParent(txtAccount.Text))
                If foundRows.GetUpperBound(0) > -1 Then
                    MessageBox.Show("Customer Account")
                    Me.lblAccountName.Text = ""
                    Return
                End If
                ' The ID goes in lblAccountID, which PositionChanged reads back. Val turns
                ' non-numeric text into 0 before the name lookup.
                Me.lblAccountID.Text = clsacc.GetAccountId(txtAccount.Text, False)
                Me.lblAccountName.Text = clsacc.GetAccountName(CInt(Val(Me.lblAccountID.Text)))
            Else
                ' An emptied box leaves no account, so the save is refused.
                Me.lblAccountName.Text = ""
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurityST_PrintRecord() Handles Me.PrintRecord
        Try
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurityST_Browser() Handles Me.Browser
        Try
            Dim clsItem As New clsBrowserItems
            Dim brw As New frmBrowser
            Dim ColsWidth() As Integer = {0, 60, 250, 250}
            Dim cmbItem As String = ""
            ' Column 0 is the record ID, hidden by its zero width. The chosen row's ID is passed
            ' to Find.
            clsItem.BrowserDataSource = "SELECT cmnAdvancedSecurity.ID, cmnUsers.userId as [المستخدم], cmnUsers.fullNameAr as [اسم المستخدم], accAccounts.NameAr as [اسم الحساب] "
            clsItem.BrowserDataSource += "FROM cmnAdvancedSecurity INNER JOIN accAccounts ON cmnAdvancedSecurity.[Value] = accAccounts.Account INNER JOIN "
            clsItem.BrowserDataSource += "cmnUsers ON cmnAdvancedSecurity.[User] = cmnUsers.id WHERE cmnAdvancedSecurity.Type = 5"
            clsItem.BrowserColumnsWidth = ColsWidth
            clsItem.ComboItem = cmbItem
            Dim brwItems(0) As clsBrowserItems
            brwItems(0) = clsItem
            brw.Connection = cnPririnor
            brw.BrowserItems = brwItems
            Dim dr As DataRow
            dr = brw.Browse
            If Not dr Is Nothing Then
                Find(CInt(dr(0)))
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurityST_PositionChanged(ByVal currentPosition As Integer) Handles Me.PositionChanged
        ' CInt on an empty or non-numeric ID label throws, and this handler has no catch.
        Me.txtAccount.Text = Me.clsacc.GetAccountNumber(CInt(Me.lblAccountID.Text))
        Me.lblAccountName.Text = Me.clsacc.GetAccountName(CInt(Me.lblAccountID.Text))
    End Sub

    Private Sub frmAdvancedSecurityST_BeforeSave(ByRef Cancel As Boolean, ByVal Status As Common.frmDataEntry.RecordState, ByRef mode As Common.frmDataEntry.UpdateMode) Handles Me.BeforeSave
        If mode <> UpdateMode.Delete Then
            ' The name label is only filled by a successful lookup, so an empty label means no
            ' valid account.
            If Me.lblAccountName.Text = "" Then
                If clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                    errProv.SetError(Me.txtAccount, "ادخل رقم الحساب")
                Else
                    errProv.SetError(Me.txtAccount, "Insert A Valid Account")
                End If
                Cancel = True
            Else
                errProv.SetError(Me.txtAccount, "")
            End If
        End If

    End Sub
#End Region

Private Sub frmAdvancedSecurityST_NewRecord() Handles Me.NewRecord
    ' Clearing the name label makes BeforeSave refuse the new record until a valid account is
    ' entered and the box is left.
    Me.lblAccountName.Text = ""
    Me.txtAccount.Text = ""
End Sub

End Class
