' Lists each access-level procedure with its system name, for all systems or for the one picked in
' the combo box, and shows the list in a Crystal Reports viewer. On load the form completes the
' connection string, translates itself for English and fills the systems lookup. Clicking OK
' builds the query in the current language, fills the AccessLevels table, sets the report's firm,
' title and user fields, and swaps the report into the viewer. CurrentUser must be set before OK
' is clicked.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Utilities
Imports Common.clsCommon
Public Class frmAccessLevelsReport
    Inherits Common.frmGeneralForm

    Private CommonUser As Common.clsSecurity

    Dim ClsL As New Utilities.clsLanguage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim rptAccessLevels As ReportClass
        rptAccessLevels = New rptAccessLevels()
        ' Cleared on each run so that a @system parameter left by an earlier filtered run is not
        ' attached to an unfiltered query.
        daReport.SelectCommand.Parameters.Clear()
        Dim strSql As String
        If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
            ' Both language branches alias their columns to systemName and procedureName, so the
            ' report's fields bind the same way in either language.
            strSql = "SELECT cmnSystems.systemNameAr AS systemName, cmnAccessLevels.procedureNameAr AS procedureName "
        Else
            strSql = "SELECT cmnSystems.systemNameEn AS systemName, cmnAccessLevels.procedureNameEn AS procedureName "
        End If
        strSql = strSql & "FROM cmnAccessLevels INNER JOIN cmnSystems ON cmnAccessLevels.system = cmnSystems.systemNo "
        If chkAllSystems.Checked = False Then
            strSql = strSql & "WHERE cmnAccessLevels.system = @system"
            daReport.SelectCommand.Parameters.Add("@system", cmbSystems.SelectedValue)
        End If

        daReport.SelectCommand.CommandText = strSql
        daReport.SelectCommand.CommandType = CommandType.Text
        daReport.SelectCommand.Connection = cnPririnor
        ' Fill adds to an existing table, so it is cleared first to keep rows from earlier runs
        ' out of the report.
        dsReports.Tables("AccessLevels").Clear()
        daReport.Fill(dsReports, "AccessLevels")
        rptAccessLevels.Database.Tables("AccessLevels").SetDataSource(dsReports)
        If SystemSettings.CurentLanguage = clsLanguage.Language.English Then
            ' Formula text is a quoted string literal, so each single quote is doubled, and O'Neil
            ' becomes 'O''Neil'.
            rptAccessLevels.DataDefinition.FormulaFields("Firm").Text = "'" & Replace(SystemSettings.FirmEn, "'", "''") & "'"
            rptAccessLevels.DataDefinition.FormulaFields("ReportTitle").Text = "'Access Level'"
        Else
            rptAccessLevels.DataDefinition.FormulaFields("Firm").Text = "'" & Replace(SystemSettings.Firm, "'", "''") & "'"
            rptAccessLevels.DataDefinition.FormulaFields("ReportTitle").Text = "'" & "الصلاحيات" & "'"
        End If
        ' If CurrentUser was never set, CommonUser is Nothing and this line throws.
        rptAccessLevels.DataDefinition.FormulaFields("UserID").Text = "'" & Replace(CommonUser.UserId, "'", "''") & "'"
        CrystalReportViewer1.DisplayGroupTree = False
        ' The report shown before is closed, so its engine resources are released.
        If CrystalReportViewer1.ReportSource IsNot Nothing Then CType(CrystalReportViewer1.ReportSource, ReportClass).Close()
        CrystalReportViewer1.ReportSource = rptAccessLevels

    End Sub

    Private Sub frmAccessLevelsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Adds the stored password to the designer's connection string before any adapter
            ' opens the connection.
            cnPririnor.ConnectionString = cnPririnor.ConnectionString & ";password=" & SystemSettings.DataSourcePassword

            If SystemSettings.CurentLanguage = clsLanguage.Language.English Then
                ClsL.CurrentLanguage = SystemSettings.CurentLanguage
                ClsL.SystemNo = 400
                ClsL.CurrentForm = clsLanguage.PortfolioForms.frmAccessLevelsReport
                ' Translates the form's controls for system 400. The checkbox caption and the
                ' combo box display member are then set here directly.
                ClsL.Convert(Me, False)
                chkAllSystems.Text = "All Systems"
                cmbSystems.DisplayMember = "cmnSystems.systemNameEn"

            End If
            daSystems.Fill(dsLookup, "cmnSystems")
            CrystalReportViewer1.RightToLeft = Windows.Forms.RightToLeft.Yes
        Catch exp As Exception
            System.Windows.Forms.MessageBox.Show(exp.Message)
        End Try
    End Sub

    Private Sub chkAllSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSystems.CheckedChanged
        ' The chosen system matters only when the filter is on, so the combo box is disabled while
        ' all systems are checked.
        cmbSystems.Enabled = Not (chkAllSystems.Checked)
    End Sub
End Class
