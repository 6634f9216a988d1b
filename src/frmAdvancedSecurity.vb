''' <summary>
''' Edits records that tie users to accounts, limited to the DAR security type. Load completes both
''' connection strings, builds the clsAccounts helper, fills the user and type lookups, sets up the
''' inherited record navigation and then moves to the first record. The node account is typed into
''' txtNode or picked with Ctrl+F, and is checked when the box loses focus. That check leaves its
''' result in lblNodeID and lblAccountName, which position changes rebuild and BeforeSave reads.
''' </summary>
Public Class frmAdvancedSecurity
    Private clsCom As New Common.clsCommon
    Dim clsacc As Common.clsAccounts
    Dim AccLevels As Integer
    Dim NodeLevel As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmAdvancedSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The designer reads both connection strings from app settings without a password, so
            ' it is appended here before anything opens. cn serves the lookup adapters and
            ' cnPririnor serves the record commands and clsacc.
            cnPririnor.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
            cn.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
            ' clsCom queries through cn, so GetSettings here and GetAPARs later use the lookup
            ' connection, not cnPririnor.
            clsCom.Connection = cn
            ' The Value of the first returned row is the first clsAccounts constructor argument;
            ' if no row comes back, Rows(0) throws and the Catch below shows the message.
            Dim AccCount As Integer = clsCom.GetSettings(4, 1, 2, Nothing, False, True).Rows(0)("Value")
            ' The date argument is today with the time dropped, passed through its short date
            ' string.
            clsacc = New Common.clsAccounts(AccCount, cnPririnor, CDate(Now.Date.ToShortDateString), "/", 1, 0, 0, False, Nothing, 0, False, 0, 0, False, 0, False, False)
            ' The type adapter's query is rewritten before its Fill, so the type lookup holds only
            ' the DAR row.
            daTypes.SelectCommand.CommandText = "SELECT ID, NameAr, NameEn FROM cmnAdvancedSecurityTypes Where ID=" & Common.clsCommon.AdvancedSecurityTypes.DAR
            daUsers.Fill(dsLookup, "cmnUsers_L")
            daTypes.Fill(dsLookup)
            ' The inherited navigation reads these names, adapter and procedures, so all of them
            ' are set before MoveFirst loads a record.
            TableName = "cmnAdvancedSecurity_select"
            DataAdapter = daAdvancedSecurity
            DataSet = dsAdvancedSecurity
            Connection = cnPririnor
            MoveFirstProcedure = "cmnAdvancedSecurity_MoveFirst"
            MovePreviousProcedure = "cmnAdvancedSecurity_MovePrevious"
            MoveNextProcedure = "cmnAdvancedSecurity_MoveNext"
            MoveLastProcedure = "cmnAdvancedSecurity_MoveLast"
            DataSourceTableName = "cmnAdvancedSecurity"
            IdFieldName = "id"
            MoveFirst()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function GetValues(ByVal type As Common.clsCommon.AdvancedSecurityTypes) As DataTable

        Try
            ' Only DAR refills the values table: it is cleared, then each row from GetAPARs is
            ' copied in with ImportRow, which keeps only the columns the two tables share. Other
            ' types leave the table as it was.
            If type = Common.clsCommon.AdvancedSecurityTypes.DAR Then
                dsLookup.cmnAdvancedSecurityValues.Clear()
                Dim dtAPARs As New DataTable
                dtAPARs = clsCom.GetAPARs
                For Each row As DataRow In dtAPARs.Rows
                    dsLookup.cmnAdvancedSecurityValues.ImportRow(row)
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
    End Sub

    Private Sub frmAdvancedSecurity_PrintRecord() Handles Me.PrintRecord
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurity_Browser() Handles Me.Browser
        Try

            Dim BrowserInfo As New Common.clsBrowserItems
            Dim frm As New Common.frmBrowser
            ' A width of 0 hides the ID column, but it stays as dr(0), which Find uses to go to
            ' the chosen record.
            Dim ColumnsWidth() As Integer = {0, 60, 250, 250}
            Dim ComboItem As String = ""

            BrowserInfo.BrowserDataSource = "SELECT cmnAdvancedSecurity.ID, cmnUsers.userId as [المستخدم], cmnUsers.fullNameAr as [اسم المستخدم], accAPARSetup.APARNameAr as [نوع الذمة] "
            BrowserInfo.BrowserDataSource &= "FROM cmnAdvancedSecurity INNER JOIN accAPARSetup ON cmnAdvancedSecurity.[Value] = accAPARSetup.APARNumber INNER JOIN "
            ' The inner joins drop any record whose Value has no matching APARNumber or whose User
            ' has no matching cmnUsers id.
            BrowserInfo.BrowserDataSource &= "cmnUsers ON cmnAdvancedSecurity.[User] = cmnUsers.id WHERE cmnAdvancedSecurity.Type = " & Common.clsCommon.AdvancedSecurityTypes.DAR
            BrowserInfo.BrowserColumnsWidth = ColumnsWidth
            BrowserInfo.ComboItem = ComboItem
            Dim BrowserItems(0) As Common.clsBrowserItems
            BrowserItems(0) = BrowserInfo

            frm.Connection = cnPririnor
            frm.BrowserItems = BrowserItems
            Dim dr As DataRow = frm.Browse()
            If dr IsNot Nothing Then Find(dr(0))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtNode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNode.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.F Then
            Dim BrowserInfo As New Common.clsBrowserItems
            Dim ds As New DataSet
            Dim BrowserTable As New DataTable
            Dim frm As New Common.frmBrowser
            ' Only column 0 (300) and column 8 (125) are visible, and these are renamed below as
            ' the account name and account number.
            Dim ColumnsWidth() As Integer = {300, 0, 0, 0, 0, 0, 0, 0, 125, 0, 0, 0, 0, 0}
            ds = Me.clsacc.GetDataset
            ' Because & binds looser than minus, this is "level" & (count - 2). With 5 levels the
            ' columns are cloned from level3 and the rows come from level4, and the combo reads
            ' level number 4.
            BrowserTable = ds.Tables("level" & Me.clsacc.GetLevelCount(Nothing) - 2).Clone
            For Each row2 As DataRow In ds.Tables("level" & Me.clsacc.GetLevelCount(Nothing) - 1).Rows
                BrowserTable.ImportRow(row2)
            Next
            BrowserTable.Columns.Item(8).ColumnName = "رقم الحساب"
            BrowserTable.Columns.Item(0).ColumnName = "اسم الحساب"
            Dim BrowserItems(0) As Common.clsBrowserItems
            BrowserInfo.BrowserDataTable = BrowserTable
            BrowserInfo.BrowserColumnsWidth = ColumnsWidth
            BrowserInfo.ComboItem = "المستوى رقم " & Me.clsacc.GetLevelCount(Nothing) - 1
            BrowserItems(0) = BrowserInfo
            frm.BrowserItems = BrowserItems
            Dim dr As DataRow = frm.Browse
            If dr IsNot Nothing Then
                ' Column 8 is the account number. Focus stays in the box, so the Leave check still
                ' runs on the picked number.
                txtNode.Text = dr(8)
            End If
        End If
    End Sub

    Private Sub txtNode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNode.Leave
        Try
            If txtNode.Text <> "" Then
                Dim IsNode As Boolean
                ' IsNode throws for an unknown number, which is cleared like any invalid account.
                Try
                    IsNode = clsacc.IsNode(txtNode.Text)
                Catch ex As Exception
                    MessageBox.Show("Invalid Account")
                    lblAccountName.Text = ""
                    lblNodeID.Text = "0"
                    Exit Sub
                End Try
                If IsNode = True Then
                    AccLevels = clsacc.GetLevelCount(Nothing)
                    ' The id is written to the label first because the name lookup reads it from
                    ' lblNodeID.
                    lblNodeID.Text = clsacc.GetNodeId(txtNode.Text)
                    lblAccountName.Text = clsacc.GetNodeAccountName(lblNodeID.Text)
                    NodeLevel = clsacc.GetNodeLevel(clsacc.GetAccountId(txtNode.Text, False), Nothing)
                    ' Only nodes exactly one level above the last level pass. With 5 levels, a
                    ' level 4 node is kept, while a level 3 node is cleared to "0" and a blank
                    ' name.
                    If AccLevels - NodeLevel <> 1 Then
                        MessageBox.Show("Invalid Account")
                        lblAccountName.Text = ""
                        lblNodeID.Text = "0"
                    End If
                Else
                    MessageBox.Show("Invalid Account")
                    lblAccountName.Text = ""
                    lblNodeID.Text = "0"
                End If
            Else
                ' An emptied box leaves no node, so the save is refused.
                lblAccountName.Text = ""
                lblNodeID.Text = "0"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurity_PositionChanged(ByVal currentPosition As Integer) Handles Me.PositionChanged
        If lblNodeID.Text <> "" Then
            ' When the position changes, the account number and name are rebuilt from the node id
            ' in lblNodeID. An empty label leaves both boxes unchanged.
            txtNode.Text = clsacc.GetNodeAccountNumber(lblNodeID.Text)
            lblAccountName.Text = clsacc.GetNodeAccountName(lblNodeID.Text)
        End If
    End Sub

    Private Sub frmAdvancedSecurity_BeforeSave(ByRef Cancel As Boolean, ByVal Status As Common.frmDataEntry.RecordState, ByRef mode As Common.frmDataEntry.UpdateMode) Handles Me.BeforeSave
        ' Deletes skip the check. For any other save, a blank account name means the Leave check
        ' cleared or never set the node. Cancel then stops the save and the error text follows the
        ' system language.
        If mode <> Common.frmDataEntry.UpdateMode.Delete Then
            'Validate Account
            If lblAccountName.Text = "" Then
                If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                    er.SetError(txtNode, "ادخل رقم الحساب الرئيس")
                Else
                    er.SetError(txtNode, "Insert Node Account")
                End If
                Cancel = True
            Else
                er.SetError(txtNode, "")
            End If
        End If
    End Sub
End Class
