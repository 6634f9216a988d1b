''' <summary>
''' Lets the user choose a logged table, pick one of its records in a browser form, view that
''' record's log in a grid and export it to Excel. On load the data-source password is appended to
''' the connection string and the list of log reports is filled into dsTables. Clicking btnLog reads
''' the report's field identifiers, builds a query that selects those fields as nvarchar, and passes
''' the query to frmBrowser. The log of the chosen row is then shown in grdLog and kept in dtLog.
''' btnSave exports whatever dtLog holds, which is an empty table until a log has been loaded.
''' </summary>
Public Class frmEntryLog
    Inherits Common.frmGeneralForm

#Region "Windows Form Designer generated code"

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region "Private Variables"
    Private CommonUser As Common.clsSecurity
#End Region

#Region "Public Properties"
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Shared with btnSave_Click, which exports the last log loaded here.
    ''' </summary>
    Private dtLog As New DataTable

    Private Sub btnLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLog.Click
        Dim myCmd As New SqlClient.SqlCommand
        Dim dtFieldIdentifiers As New DataTable
        Dim daFieldIdentifiers As New SqlClient.SqlDataAdapter
        Dim drField As DataRow
        Dim mySql As String
        Dim btBrowser As Common.frmBrowser
        Dim intColNo As Integer
        Dim lngColWidth() As Integer
        Dim colBrowserItems As Common.clsBrowserItems()
        Dim objBrowserItem As Common.clsBrowserItems
        Dim comboItem As String


        mySql = "SELECT logReportFieldIdentifier.*, logReportDetails.fieldNameAr, logReportDetails.fieldNameEn " & _
                "FROM logReportFieldIdentifier " & _
                "INNER JOIN logReportDetails  " & _
                "ON logReportFieldIdentifier.logReport = logReportDetails.logReport " & _
                "AND logReportFieldIdentifier.fieldName = logReportDetails.fieldName " & _
                "WHERE logReportFieldIdentifier.logReport = @id"

        myCmd.CommandText = mySql
        myCmd.CommandType = CommandType.Text
        myCmd.Parameters.Add("@id", cmbTable.SelectedValue)
        myCmd.Connection = cnPririnor
        daFieldIdentifiers.SelectCommand = myCmd
        ' Each returned row gives one column of the chosen report and its Arabic caption, and the
        ' row order sets the browser's column order.
        daFieldIdentifiers.Fill(dtFieldIdentifiers)

        'Add the ID column width to the column widths array
        ReDim lngColWidth(0)
        ' The first width belongs to the id column.
        lngColWidth(0) = 0
        'Increment the column number and then build the sql statement and column widths
        intColNo = 1
        ' logReports rows are read by the combo's SelectedIndex, so the combo must list the rows
        ' in the table's order. With two field rows a and b, the query becomes "SELECT
        ' convert(nvarchar,idField) AS id, convert(nvarchar,a) AS [captionA], convert(nvarchar,b)
        ' AS [captionB] FROM tableName" and the widths are {0,100,100}.
        mySql = "SELECT convert(nvarchar," & dsTables.Tables("logReports").Rows(cmbTable.SelectedIndex).Item("idFieldName") & ") AS id"
        For Each drField In dtFieldIdentifiers.Rows
            mySql = mySql & ", convert(nvarchar," & drField("fieldName") & ") AS [" & drField("fieldNameAr") & "]"
            ' The array grows by one for each field, so its length matches the number of selected
            ' columns.
            ReDim Preserve lngColWidth(intColNo)
            lngColWidth(intColNo) = 100
            intColNo = intColNo + 1
        Next

        'Add the table that the data is to be selected FROM
        mySql = mySql & " FROM " & dsTables.Tables("logReports").Rows(cmbTable.SelectedIndex).Item("tableName")


        objBrowserItem = New Common.clsBrowserItems
        btBrowser = New Common.frmBrowser

        comboItem = ""

        objBrowserItem.BrowserDataSource = mySql
        objBrowserItem.BrowserColumnsWidth = lngColWidth
        objBrowserItem.ComboItem = comboItem

        ReDim colBrowserItems(0)
        colBrowserItems(0) = objBrowserItem
        btBrowser.Connection = cnPririnor
        btBrowser.BrowserItems = colBrowserItems

        ' Browse returns the picked row, or Nothing if none was picked, and drField is reused to
        ' hold it.
        drField = btBrowser.Browse()

        If Not drField Is Nothing Then
            Dim RecordLog As New Common.clsSecurity
            RecordLog.Connection = cnPririnor
            Dim dtRecordLog As New DataTable

            ' The id column was converted to nvarchar in the query, so its value reaches
            ' GetRecordLog as text.
            dtRecordLog = RecordLog.GetRecordLog(CStr(dsTables.Tables("logReports").Rows(cmbTable.SelectedIndex).Item("tableName")), CStr(drField("id")), False)


            grdLog.DataSource = dtRecordLog
            dtLog = dtRecordLog
        End If
    End Sub

    Private Sub frmEntryLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The password is added on every Load, before the table list is filled.
        cnPririnor.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
        daTables.Fill(dsTables)
    End Sub

#End Region

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Ocommon As New Utilities.clsCommon
        ' The export is named after the combo's text followed by "_Log".
        Ocommon.ExportTableToExcel(dtLog, cmbTable.Text + "_Log")
    End Sub
End Class
