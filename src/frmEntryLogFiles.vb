' Lets a user pick a logged table and a date range, gathers the log entries for each record
' changed in that range, shows them in a grid and exports them to Excel. Loading the form
' completes the connection string and fills the table list. The log button collects distinct
' record IDs from the matching Log_ table, then merges the result of GetRecordLog for each one
' into dtLog, which the save button exports.
Imports Common.clsCommon

Public Class frmEntryLogFiles

    ''' <summary>
    ''' Shared by the log and save buttons, so saving before any log run exports an empty table.
    ''' </summary>
    Dim dtLog As New DataTable
    Dim CommonUser As Common.clsSecurity
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property

    Private Sub frmEntryLogFiles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This must run before Fill, which uses this connection string.
        cnPririnor.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword

        daTables.Fill(dsTables)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim cm As Utilities.clsCommon
        cm = New Utilities.clsCommon()
        cm.ExportTableToExcel(dtLog, cmbTable.Text & "_Log")
    End Sub

    Private Sub btnLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLog.Click

        Try
            Dim cmdRecordID As New SqlClient.SqlCommand
            Dim dtRecordID As New DataTable
            Dim da As New SqlClient.SqlDataAdapter
            dtLog = New DataTable
            Dim RecordLog As Common.clsSecurity
            Dim SQLString As String
            Dim dtTempLog As DataTable
            Dim dr As DataRow
            ' BETWEEN takes both ends, so the to-day counts up to its last instant that a datetime
            ' holds (23:59:59.997).
            Dim toDate As Date = dtUpToDate.Value.Date.AddDays(1).AddMilliseconds(-3)

            ' Doubling closing brackets keeps the selected value inside one bracketed name, and
            ' GROUP BY returns each recordId once.
            SQLString = "SELECT recordId FROM [Log_" & Replace(CStr(cmbTable.SelectedValue), "]", "]]") & "] WHERE logDate BETWEEN @fromDate AND @toDate GROUP BY recordId"
            cmdRecordID.CommandText = SQLString
            cmdRecordID.CommandType = CommandType.Text
            cmdRecordID.Parameters.Add("@fromDate", dtFromDate.Value.Date)
            cmdRecordID.Parameters.Add("@toDate", toDate)
            cmdRecordID.Connection = cnPririnor
            da.SelectCommand = cmdRecordID
            da.Fill(dtRecordID)
            RecordLog = New Common.clsSecurity
            RecordLog.Connection = cnPririnor
            dtTempLog = New DataTable
            For Each dr In dtRecordID.Rows
                ' The combo's selected index picks the matching logReports row, so the combo items
                ' must be in the same order as that table's rows.
                dtTempLog = RecordLog.GetRecordLog(CStr(dsTables.Tables("logReports").Rows(cmbTable.SelectedIndex).Item("tableName")), CStr(dr("recordId")), dtFromDate.Value.Date, toDate, False, False)
                ' Cloning repeats until rows arrive, so the first non-empty result gives the
                ' columns that ImportRow fills.
                If dtLog.Rows.Count = 0 Then dtLog = dtTempLog.Clone()
                For Each drTempLog As DataRow In dtTempLog.Rows
                    dtLog.ImportRow(drTempLog)
                Next
            Next
            grdLog.DataSource = dtLog
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
