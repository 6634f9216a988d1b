' Builds and displays a Crystal report of logged security actions within a date range, with
' optional filters for user, system, privilege, outcome, and actions where userId differs from
' userId1. Loading the form completes the connection string, fills the systems into the lookup
' dataset and loads the access levels for the system shown. Changing the system reloads those
' access levels. Each check box enables its own input. Leaving the user box turns the typed login
' into User_ID, and Ctrl+F opens a browser to pick a login. The OK button builds the SQL and its
' parameters, fills the report table, sets the formula fields and hands the report to the viewer.
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmSecurityActionsReport
    Inherits Common.frmGeneralForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Set by the caller through CurrentUser before any user lookup or report run, because the
    ''' UserID field, logging and the lookups all call into it.
    ''' </summary>
    Private CommonUser As Common.clsSecurity
    WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds the id found for txtUser when the box is left; btnOk reads it only while ChkUser is
    ''' checked. It is 0 after a lookup that throws.
    ''' </summary>
    Private User_ID As Integer
    
    Private Sub frmSecurityActionsReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The password is appended with &=, so each run adds another clause; Load runs once
            ' for each form.
            cnPririnor.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
            daSystem.Fill(dsLookup)
            ' Called directly so the privilege list is filled for whichever system the combo shows
            ' after the fill.
            cmbSystem_SelectedIndexChanged(sender, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub cmbSystem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSystem.SelectedIndexChanged
        Try
            ' Empty text means no system is chosen, and the access levels already loaded stay as
            ' they are.
            If Not cmbSystem.Text = "" Then
                ' Cleared first so that rows of the previously chosen system do not remain
                ' alongside the new ones.
                dsLookup.cmnAccessLevels.Clear()
                daAccessLevel.SelectCommand.Parameters("@System").Value = cmbSystem.SelectedValue
                daAccessLevel.Fill(dsLookup.cmnAccessLevels)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub ChkUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUser.CheckedChanged
        If ChkUser.Checked Then
            txtUser.Enabled = True
        Else
            txtUser.Enabled = False
            ' User_ID keeps its last value here, which does no harm because it is read only while
            ' the box is checked.
            txtUser.Text = ""
            lblUserName.Text = ""
        End If
    End Sub

    Private Sub chkSystem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystem.CheckedChanged
        If chkSystem.Checked Then
            cmbSystem.Enabled = True
        Else
            cmbSystem.Enabled = False
        End If
    End Sub

    Private Sub chkPrivilage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrivilage.CheckedChanged
        If chkPrivilage.Checked Then
            cmbPrivilage.Enabled = True
        Else
            cmbPrivilage.Enabled = False
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Each click adds the parameters again, so the ones from the previous click are
            ' removed first.
            daReports.SelectCommand.Parameters.Clear()
            daReports.SelectCommand.Parameters.Add("@Date", dtFromDate.Value.Date)
            daReports.SelectCommand.Parameters.Add("@ToDate", dtUpToDate.Value.Date.AddDays(1).AddMilliseconds(-3))

            Dim Sql As String
            
            Sql = "SELECT cmnUsers.userId, cmnUsers.fullNameAr, cmnUsers.fullNameEn, cmnSystems.systemNameAr, cmnSystems.systemNameEn,"
            Sql &= "cmnAccessLevels.procedureNameAr, cmnAccessLevels.procedureNameEn, cmnSecurityActions.logDate, cmnSecurityActions.logDate1,"
            Sql &= "cmnSecurityActions.IPAddress, cmnSecurityActions.computerName, cmnSecurityActions.sucessful, cmnUsers_1.userId AS User2 "
            Sql &= "FROM cmnSecurityActions INNER JOIN cmnAccessLevels ON cmnSecurityActions.system = cmnAccessLevels.system AND "
            Sql &= "cmnSecurityActions.procedurLevel = cmnAccessLevels.procedurLevel AND cmnSecurityActions.wordNumber = cmnAccessLevels.wordNumber " 
            Sql &= "AND cmnSecurityActions.system = cmnAccessLevels.system INNER JOIN cmnUsers ON cmnSecurityActions.userId = cmnUsers.id INNER JOIN "
            Sql &= "cmnSystems ON cmnAccessLevels.system = cmnSystems.systemNo "
            Sql &= "INNER JOIN cmnUsers cmnUsers_1 ON cmnSecurityActions.userId1 = cmnUsers_1.id "
            ' Between includes both ends, so the to-day counts up to its last instant that a
            ' datetime holds. For example, 1 to 5 March gives 00:00 on 1 March through
            ' 23:59:59.997 on 5 March.
            Sql &= "Where cmnSecurityActions.logDate1 Between @Date AND @ToDate "

            ' Each optional filter appends its AND clause and adds its parameter together, which
            ' keeps the placeholders in the SQL and the parameter list in step.
            If ChkUser.Checked Then
                Sql &= "AND cmnUsers.Id=@ID "
                daReports.SelectCommand.Parameters.Add("@ID", User_ID)
            End If
            If chkSystem.Checked Then
                Sql &= "AND cmnAccessLevels.System=@System "
                daReports.SelectCommand.Parameters.Add("@System", cmbSystem.SelectedValue)
            End If
            If chkPrivilage.Checked Then
                Sql &= "AND cmnSecurityActions.procedurLevel=@procedurLevel AND cmnSecurityActions.wordNumber=@wordNumber "
                daReports.SelectCommand.Parameters.Add("@procedurLevel", cmbPrivilage.SelectedValue)
                ' This relies on the combo listing rows in the same order as cmnAccessLevels. With
                ' no selection the index is -1, which throws and is shown by the catch below.
                daReports.SelectCommand.Parameters.Add("@wordNumber", dsLookup.cmnAccessLevels.Rows(cmbPrivilage.SelectedIndex).Item("wordNumber"))
            End If
            ' If both boxes are checked, Pass wins, although their handlers keep at most one
            ' checked. With neither checked, both outcomes are included.
            If chkPass.Checked Then
                Sql &= "AND cmnSecurityActions.sucessful = 1 "
            ElseIf chkFaild.Checked Then
                Sql &= "AND cmnSecurityActions.sucessful = 0 "
            End If
            If chkH.Checked Then
                ' Keeps only actions whose userId differs from userId1, the second user joined as
                ' cmnUsers_1 and returned as User2.
                Sql &= "AND cmnSecurityActions.userId<>cmnSecurityActions.userId1 "
            End If

            daReports.SelectCommand.CommandText = Sql
            ' Cleared so that rows from an earlier report do not carry into this one.
            Me.dsReports.cmnSecurityActions.Clear()
            daReports.Fill(Me.dsReports.cmnSecurityActions)
            Dim Report As ReportClass
            Report = New rptSecurityActionsReport
            ' The report reads the table filled above instead of running its own query.
            Report.Database.Tables("cmnSecurityActions").SetDataSource(Me.dsReports.cmnSecurityActions)
            If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                ' The single quotes make Crystal read the value as a string literal; a quote inside
                ' it is doubled.
                Report.DataDefinition.FormulaFields("Firm").Text = "'" & Replace(Common.clsCommon.SystemSettings.Firm, "'", "''") & "'"
            Else
                Report.DataDefinition.FormulaFields("Firm").Text = "'" & Replace(Common.clsCommon.SystemSettings.FirmEn, "'", "''") & "'"
            End If


            ' Quoted and escaped the same way as Firm, so the logged-in user's id reaches Crystal
            ' as a string.
            Report.DataDefinition.FormulaFields("UserID").Text = "'" & Replace(CommonUser.UserId, "'", "''") & "'"

            ' The dates are turned into text in the current culture's date format.
            Report.DataDefinition.FormulaFields("ReportTitle").Text = "' حركات المستخدمين من تاريخ" & dtFromDate.Value.Date & " الى تاريخ " & dtUpToDate.Value.Date & "'"
            CrystalReportViewer1.DisplayGroupTree = False
            ' The report shown before is closed, so its engine resources are released.
            If CrystalReportViewer1.ReportSource IsNot Nothing Then CType(CrystalReportViewer1.ReportSource, ReportClass).Close()
            CrystalReportViewer1.ReportSource = Report
            ' Logs this report run through the security object once the report is on screen.
            CommonUser.AddLogFile(Me, CommonUser, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub txtUser_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUser.Leave
        Try
            lblUserName.Text = ""
            ' Reset before the lookups, so that if one throws, no stale id or name is left from
            ' the previous entry.
            User_ID = 0

            User_ID = CommonUser.GetUserId(txtUser.Text, Nothing)
            lblUserName.Text = CommonUser.GetUserFullName(txtUser.Text, Nothing)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub txtUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.F Then
            ' The same connection is handed to the browser below, closed.
            If cnPririnor.State = ConnectionState.Open Then
                cnPririnor.Close()
            End If
            Dim BrowserColumns As New Common.clsBrowserItems
            Dim BrowserItems() As Common.clsBrowserItems, ComboItem As String
            Dim frmBrowser As New Common.frmBrowser, ColWidth() As Integer = {60, 250}, RowResult As DataRow

            ComboItem = ""
            If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                ' Column 0 is userId, which is copied into txtUser when a row is picked. ColWidth
                ' gives the two columns widths of 60 and 250.
                BrowserColumns.BrowserDataSource = "SELECT userId as [User ID], fullNameAr as [User Name] FROM cmnUsers"
            Else
                BrowserColumns.BrowserDataSource = "SELECT userId as [User ID], fullNameEn as [User Name] FROM cmnUsers"
            End If
            BrowserColumns.BrowserColumnsWidth = ColWidth
            BrowserColumns.ComboItem = ComboItem
            ReDim BrowserItems(0)
            BrowserItems(0) = BrowserColumns

            frmBrowser.Connection = cnPririnor
            frmBrowser.BrowserItems = BrowserItems
            RowResult = frmBrowser.Browse
            ' Nothing means no row was picked, and the text is left unchanged. A picked login is
            ' turned into User_ID only when the box is left.
            If Not RowResult Is Nothing Then
                txtUser.Text = RowResult(0)
            End If
        End If

    End Sub

    Private Sub chkPass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPass.CheckedChanged
        Try
            ' The two outcome boxes exclude each other. Unchecking the other box raises its
            ' handler, which does nothing because that box is now unchecked.
            If chkPass.Checked Then chkFaild.Checked = False
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkFaild_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFaild.CheckedChanged
        Try
            ' Mirrors chkPass, so checking either box clears the other.
            If chkFaild.Checked Then chkPass.Checked = False
        Catch ex As Exception

        End Try
    End Sub
End Class
