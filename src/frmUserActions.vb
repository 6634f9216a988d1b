' Shows a log of user actions on a chosen table between two dates, optionally narrowed to one
' user, and exports the last result to Excel. Load adds the password to the connection and fills
' the table list. The user is typed or picked with Ctrl+F, and leaving the text box resolves
' User_ID and the full name through the object given by CurrentUser. btnLog queries with that ID,
' and btnSave exports the same table the grid shows.
Imports Utilities.clsCommon
Public Class frmUserActions
    Inherits Common.frmGeneralForm

    Private User_ID As Integer
    Private CommonUser As Common.clsSecurity
    Dim dtLog As New DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property

    Private Sub btnLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLog.Click
        Dim Security As New Common.clsSecurity
        Security.Connection = cnPririnor

        Dim dtUserActions As New DataTable
        If ChkUser.Checked Then
            ' User_ID is whatever the last txtUser Leave produced, and it stays 0 if that lookup
            ' threw.
            dtUserActions = Security.GetUserActions(cmbTable.Text, dtFromDate.Value.Date, dtUpToDate.Value.Date, User_ID)

        Else
            ' Unchecked passes 0, the same value User_ID has after a failed lookup.
            dtUserActions = Security.GetUserActions(cmbTable.Text, dtFromDate.Value.Date, dtUpToDate.Value.Date, 0)


        End If
        grdLog.DataSource = dtUserActions
        ' Kept so btnSave exports exactly what the grid shows; before any search it is the empty
        ' table from the field.
        dtLog = dtUserActions


    End Sub

    Private Sub frmUserActions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The password is appended before daTables fills dsTables, so this and later queries on
        ' cnPririnor carry it.
        cnPririnor.ConnectionString += ";password=" + Common.clsCommon.SystemSettings.DataSourcePassword
        daTables.Fill(dsTables)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim cm As New Utilities.clsCommon
        cm.ExportTableToExcel(dtLog, cmbTable.Text & "_Log")
    End Sub

    Private Sub ChkUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUser.CheckedChanged
        If ChkUser.Checked = True Then
            txtUser.Enabled = True
        Else
            txtUser.Enabled = False
            txtUser.Text = ""
            lblUserName.Text = ""
        End If
    End Sub

    Private Sub txtUser_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUser.Leave
        Try
            lblUserName.Text = ""
            ' Reset first so a throwing GetUserId cannot leave the previous user's ID in place.
            User_ID = 0
            User_ID = CommonUser.GetUserId(txtUser.Text, Nothing)
            lblUserName.Text = CommonUser.GetUserFullName(txtUser.Text, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub txtUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.F Then
            Dim Result As DataRow
            ' The browser is handed cnPririnor in a closed state.
            If cnPririnor.State = ConnectionState.Open Then cnPririnor.Close()
            Dim BrowserItem As New Common.clsBrowserItems
            Dim ComboItem As String
            Dim Browser As New Common.frmBrowser
            ' Widths for the two browser columns: 60 for ID, 250 for name.
            Dim userarwidth() As Integer = {60, 250}
            ComboItem = ""
            If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                BrowserItem.BrowserDataSource = "SELECT userId as [User ID], fullNameAr as [User Name] FROM cmnUsers"
            Else
                BrowserItem.BrowserDataSource = "SELECT userId as [User ID], fullNameEn as [User Name] FROM cmnUsers"
            End If
            BrowserItem.BrowserColumnsWidth = userarwidth
            BrowserItem.ComboItem = ComboItem
            Dim BrowserItems() As Common.clsBrowserItems = {BrowserItem}
            Browser.Connection = cnPririnor
            Browser.BrowserItems = BrowserItems
            Result = Browser.Browse()
            If Not Result Is Nothing Then
                ' Column 0 is the User ID from the query; the text box's Leave later resolves it
                ' to User_ID and a name.
                txtUser.Text = CType(Result(0), String)
            End If
        End If
    End Sub
End Class
