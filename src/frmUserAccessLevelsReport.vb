' Builds a Crystal report of user access levels: for each user and system, it lists every
' procedure that the user's access level passes. On load, the form sets the language and fills the
' system and user lookup lists. The two "all" checkboxes enable or disable those lists. Pressing
' OK queries the privileges that match the chosen filters and checks each one against the
' access-level rows of its system. The passing rows are copied into the UserAccessLevels table of
' dsReports, which becomes the report's data source. CurrentUser must be set before OK is pressed,
' because its UserId is printed on the report.
Option Strict Off
Imports System.Data.SqlClient
Public Class frmUserAccessLevelsReport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Translates the form's controls, but only when the current language is English (see the Load
    ''' handler).
    ''' </summary>
    Private ClsL As New Utilities.clsLanguage

    Dim CommonUser As Common.clsSecurity
    ''' <summary>
    ''' The value is kept only for btnOk_Click, which reads its UserId for the report's UserID
    ''' formula.
    ''' </summary>
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            Me.CommonUser = Value
        End Set
    End Property
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim MyReport As CrystalDecisions.CrystalReports.Engine.ReportClass
        Dim UsersDT As New DataTable
        Dim clsSecurity As New Common.clsSecurity
        Dim i As Integer
        Dim DR As DataRow
        Dim rsDR() As DataRow
        Dim str As String
        MyReport = New rptUserAccessLevels
        ' The same adapter command is reused on every click, so parameters left from an earlier
        ' filter are removed first.
        daReport.SelectCommand.Parameters.Clear()
        ' The language picks which name columns are aliased as userName and SystemName, so the
        ' later code reads the same names either way.
        If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
            str = "SELECT cmnUsers.fullNameAr AS userName, cmnSystems.systemNameAr AS SystemName, "
        Else
            str = "SELECT cmnUsers.fullNameEn AS userName, cmnSystems.systemNameEn AS SystemName, "
        End If
        str = str & "cmnUsers.userId, cmnPrivilages.system, cmnPrivilages.accessLevel "
        str = str & "FROM cmnUsers INNER JOIN cmnPrivilages ON cmnUsers.id = cmnPrivilages.[user] "
        str = str & "INNER JOIN cmnSystems ON cmnPrivilages.system = cmnSystems.systemNo "
        ' There are four cases. Both boxes checked gives no WHERE clause. Only all systems checked
        ' filters by user. Only all users checked filters by system. Neither checked filters by
        ' both.
        If Me.chkAllSystems.Checked = True Then
            If Not Me.chkAllUsers.Checked Then
                str = str & "WHERE cmnUsers.id = @user"
                daReport.SelectCommand.Parameters.Add("@user", cmbUsers.SelectedValue)
            End If
        Else
            If Me.chkAllUsers.Checked Then
                str = str & "WHERE cmnPrivilages.system = @system"
                daReport.SelectCommand.Parameters.Add("@system", cmbSystems.SelectedValue)
            Else
                str = str & "WHERE cmnPrivilages.system = @system AND cmnUsers.id = @user"
                daReport.SelectCommand.Parameters.Add("@system", cmbSystems.SelectedValue)
                daReport.SelectCommand.Parameters.Add("@user", cmbUsers.SelectedValue)
            End If
        End If
        daReport.SelectCommand.CommandText = str
        daReport.SelectCommand.CommandType = CommandType.Text
        daReport.SelectCommand.Connection = cnPririnor
        ' UsersDT holds one row per user and system privilege, with that privilege's accessLevel.
        daReport.Fill(UsersDT)

        Dim AccessLevelsDT As New DataTable
        daReport.SelectCommand.CommandText = "SELECT * FROM cmnAccessLevels"
        ' The access-level query takes no parameters, so the ones added for the privilege query
        ' are cleared before this fill.
        daReport.SelectCommand.Parameters.Clear()
        daReport.Fill(AccessLevelsDT)

        ' Rows from the previous click are removed so the report does not repeat them.
        Me.dsReports.Tables("UserAccessLevels").Clear()
        Dim j As Integer
        For Each DR In UsersDT.Rows
            ' Picks the access-level rows of this privilege's system. For example, a system value
            ' of 3 gives the filter "system = 3".
            rsDR = AccessLevelsDT.Select("system = " & (DR.Item("system")))
            For j = 0 To rsDR.Length - 1
                ' PassLevel compares the user's accessLevel with columns 3 and 4 of the
                ' access-level row, and only passing rows are reported.
                If clsSecurity.PassLevel(DR.Item("accessLevel"), rsDR(j).Item(3), rsDR(j).Item(4)) Then
                    Dim newRow As DataRow
                    newRow = Me.dsReports.Tables("UserAccessLevels").NewRow

                    newRow("UserId") = DR.Item("UserId")
                    newRow("UserName") = DR.Item("UserName")
                    newRow("systemName") = DR.Item("systemName")
                    ' Column 1 is used as the procedure name under Arabic and column 2 otherwise.
                    If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                        newRow("procedureName") = rsDR(j).Item(1)
                    Else
                        newRow("procedureName") = rsDR(j).Item(2)
                    End If
                    Me.dsReports.Tables("UserAccessLevels").Rows.Add(newRow)
                End If
            Next
        Next
        ' The filled dataset replaces whatever data the report's UserAccessLevels table would
        ' otherwise read.
        MyReport.Database.Tables("UserAccessLevels").SetDataSource(dsReports)
        If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
            ' The single quotes make the value a string literal in the Crystal formula; a quote
            ' inside it is doubled.
            MyReport.DataDefinition.FormulaFields.Item("Firm").Text = "'" & Replace(Common.clsCommon.SystemSettings.FirmEn, "'", "''") & "'"
            MyReport.DataDefinition.FormulaFields.Item("ReportTitle").Text = "'User Access Levels'"
        Else
            MyReport.DataDefinition.FormulaFields.Item("Firm").Text = "'" & Replace(Common.clsCommon.SystemSettings.Firm, "'", "''") & "'"
            MyReport.DataDefinition.FormulaFields.Item("ReportTitle").Text = "'صلاحيات المستخدمين'"
        End If
        MyReport.DataDefinition.FormulaFields.Item("UserID").Text = "'" & Replace(CommonUser.UserId, "'", "''") & "'"

        Me.CrystalReportViewer1.DisplayGroupTree = False
        ' The report shown before is closed, so its engine resources are released.
        If Me.CrystalReportViewer1.ReportSource IsNot Nothing Then CType(Me.CrystalReportViewer1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportClass).Close()
        Me.CrystalReportViewer1.ReportSource = MyReport
        ' UsersDT is local to this click, so clearing it does not touch the rows already copied
        ' into dsReports.
        UsersDT.Clear()
    End Sub
    Private Sub frmUserAccessLevelsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The password from the system settings is appended to the designer's connection
            ' string before any fill opens the connection.
            Me.cnPririnor.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
            ' Controls are translated only for English; otherwise the form keeps its designer
            ' texts and the Arabic display names.
            If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
                ClsL.CurrentLanguage = Common.clsCommon.SystemSettings.CurentLanguage
                ClsL.SystemNo = 400
                ClsL.CurrentForm = Utilities.clsLanguage.PortfolioForms.UserAccessLevelsRpt
                ClsL.Convert(Me, False)
                Me.cmbSystems.DisplayMember = "cmnSystems.systemNameEn"
                Me.chkAllUsers.Text = "All Users"
                Me.chkAllSystems.Text = "AllSystems"
            End If
            Me.daSystems.Fill(Me.dsLookup, "cmnSystems")
            Me.daUsers.Fill(dsLookup, "cmnUsers")
            ' The viewer is set right to left in both languages.
            Me.CrystalReportViewer1.RightToLeft = System.Windows.Forms.RightToLeft.Yes

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking "all systems" enables the list so that a single system can be chosen.
    ''' </summary>
    Private Sub chkAllSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllSystems.CheckedChanged
        cmbSystems.Enabled = Not chkAllSystems.Checked
    End Sub

    ''' <summary>
    ''' Unchecking "all users" enables the list so that a single user can be chosen.
    ''' </summary>
    Private Sub chkAllUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllUsers.CheckedChanged
        cmbUsers.Enabled = Not chkAllUsers.Checked
    End Sub
End Class
