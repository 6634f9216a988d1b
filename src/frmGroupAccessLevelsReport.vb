' Builds a Crystal report that lists, for each user group and system, the procedures the group's
' access level allows. The load handler adds the data-source password to the connection, switches
' labels to English when needed and fills the system and group lookup tables. The OK handler
' queries group privileges, filtered by the two "all" checkboxes, then checks each privilege
' against the cmnAccessLevels rows of its system. Every row that passes goes into dsReports, which
' the report is bound to. The display language picks Arabic or English name columns throughout.
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmGroupAccessLevelsReport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private ClsL As New Utilities.clsLanguage

    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property

    Private CommonUser As Common.clsSecurity

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim MyReport As ReportClass
        Dim dt As New DataTable
        Dim acl As Common.clsSecurity
        acl = New Common.clsSecurity
        MyReport = New rptGroupAccessLevels
        ' daReport is reused for every click and for the second query, so parameters from an
        ' earlier run must not remain.
        Me.daReport.SelectCommand.Parameters.Clear()
        'Filtering Conditions
        Dim sqlStr As String
        If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
            sqlStr = "SELECT cmnUserGroups.GroupNameAr AS GroupName, cmnSystems.systemNameAr AS SystemName, "
        Else
            sqlStr = "SELECT cmnUserGroups.GroupNameEn AS GroupName, cmnSystems.systemNameEn AS SystemName, "
        End If

        sqlStr &= "cmnGroupPrivilages.system, cmnGroupPrivilages.accessLevel "
        sqlStr &= "FROM cmnUserGroups INNER JOIN cmnGroupPrivilages ON cmnUserGroups.id = cmnGroupPrivilages.[Group] "
        sqlStr &= "INNER JOIN cmnSystems ON cmnGroupPrivilages.system = cmnSystems.systemNo "
        ' There are four cases. With both boxes checked there is no WHERE; with only systems
        ' checked it filters by group; with only groups checked it filters by system; with neither
        ' checked it filters by both.
        If Me.chkAllSystems.Checked Then
            If Not Me.chkAllGroups.Checked Then
                sqlStr &= "WHERE cmnUserGroups.id = @group"
                Me.daReport.SelectCommand.Parameters.Add("@group", Me.cmbGroups.SelectedValue)
            End If
        ElseIf Me.chkAllGroups.Checked Then
            sqlStr &= "WHERE cmnGroupPrivilages.system = @system"
            Me.daReport.SelectCommand.Parameters.Add("@system", Me.cmbSystems.SelectedValue)
        Else
            sqlStr &= "WHERE cmnGroupPrivilages.system = @system AND cmnUserGroups.id = @group"
            Me.daReport.SelectCommand.Parameters.Add("@system", Me.cmbSystems.SelectedValue)
            Me.daReport.SelectCommand.Parameters.Add("@group", Me.cmbGroups.SelectedValue)
        End If
        Me.daReport.SelectCommand.CommandText = sqlStr
        Me.daReport.SelectCommand.CommandType = CommandType.Text
        Me.daReport.SelectCommand.Connection = cnPririnor
        ' Each result row carries the system number and the group's accessLevel, which the
        ' expansion below uses.
        Me.daReport.Fill(dt)

        Dim drResult As DataRow
        Dim drNew As DataRow
        Dim dtAccessLevels As New DataTable
        Me.daReport.SelectCommand.CommandText = "SELECT * FROM cmnAccessLevels"
        ' The @system or @group parameters added above would otherwise still be attached to this
        ' unparameterised query.
        Me.daReport.SelectCommand.Parameters.Clear()
        Me.daReport.Fill(dtAccessLevels)
        ' Cleared so that repeated clicks replace the report rows instead of adding to them.
        Me.dsReports.Tables("GroupAccessLevels").Clear()
        Dim i As Integer
        For Each drResult In dt.Rows
            ' For example, if system 400 has three rows in cmnAccessLevels and PassLevel accepts
            ' two of them, that privilege adds two report rows; a system with no matching rows
            ' adds none.
            Dim dra() As DataRow = dtAccessLevels.Select("system = " & drResult("system"))
            For i = 0 To dra.Length - 1
                ' Access-level columns are read by position: 3 and 4 go to PassLevel, and 1 and 2
                ' hold the Arabic and English procedure names, so the column order of
                ' cmnAccessLevels matters here.
                If acl.PassLevel(drResult("accessLevel"), dra(i).Item(3), dra(i).Item(4)) Then
                    drNew = Me.dsReports.Tables("GroupAccessLevels").NewRow
                    drNew("GroupName") = drResult("GroupName")
                    drNew("systemName") = drResult("systemName")
                    If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                        drNew("procedureName") = dra(i).Item(1)
                    Else
                        drNew("procedureName") = dra(i).Item(2)
                    End If
                    Me.dsReports.Tables("GroupAccessLevels").Rows.Add(drNew)
                End If

            Next
        Next

        MyReport.Database.Tables("GroupAccessLevels").SetDataSource(Me.dsReports)


        If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
            ' Crystal formula text must be a quoted string literal, so each value is wrapped
            ' in single quotes and a quote inside it is doubled.
            MyReport.DataDefinition.FormulaFields("Firm").Text = "'" & Replace(Common.clsCommon.SystemSettings.FirmEn, "'", "''") & "'"
            MyReport.DataDefinition.FormulaFields("ReportTitle").Text = "'User Groups Access Levels'"
        Else
            MyReport.DataDefinition.FormulaFields("Firm").Text = "'" & Replace(Common.clsCommon.SystemSettings.Firm, "'", "''") & "'"
            MyReport.DataDefinition.FormulaFields("ReportTitle").Text = "'صلاحيات مجموعات المستخدمين'"
        End If
        ' CurrentUser must be set before OK is clicked; otherwise reading UserId from Nothing
        ' throws.
        MyReport.DataDefinition.FormulaFields("UserID").Text = "'" & Replace(CommonUser.UserId, "'", "''") & "'"

        Me.CrystalReportViewer1.DisplayGroupTree = False
        ' The report shown before is closed, so its engine resources are released.
        If Me.CrystalReportViewer1.ReportSource IsNot Nothing Then CType(Me.CrystalReportViewer1.ReportSource, ReportClass).Close()
        Me.CrystalReportViewer1.ReportSource = MyReport
        ' Only the intermediate result is cleared; the report still reads its rows from dsReports.
        dt.Clear()
    End Sub

    Private Sub frmGroupAccessLevelsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The password is appended at run time; any failure during loading is shown as a
            ' message box instead of being raised.
            Me.cnPririnor.ConnectionString = Me.cnPririnor.ConnectionString & ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword

            ' Only English triggers conversion, so in any other language the form keeps its
            ' designed text.
            If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
                Me.ClsL.CurrentLanguage = Common.clsCommon.SystemSettings.CurentLanguage
                Me.ClsL.SystemNo = 400
                Me.ClsL.CurrentForm = Utilities.clsLanguage.PortfolioForms.Users
                Me.ClsL.Convert(Me, False)
                ' DisplayMember uses table.column form to match the dsLookup tables filled just
                ' below.
                Me.cmbSystems.DisplayMember = "cmnSystems.systemNameEn"
                Me.cmbGroups.DisplayMember = "cmnUserGroups.GroupNameEn"
                Me.chkAllGroups.Text = "AllGroups"
                Me.chkAllSystems.Text = "AllSystems"
            End If


            Me.daSystems.Fill(Me.dsLookup, "cmnSystems")
            Me.daGroups.Fill(Me.dsLookup, "cmnUserGroups")

            ' The viewer is set right-to-left in both languages.
            Me.CrystalReportViewer1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub chkAllSystems_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllSystems.CheckedChanged
        ' While "all systems" is checked the combo box is disabled, since btnOk_Click then ignores
        ' its value.
        Me.cmbSystems.Enabled = Not Me.chkAllSystems.Checked
    End Sub

    Private Sub chkAllGroups_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllGroups.CheckedChanged
        ' Likewise, the group combo box is only used when "all groups" is unchecked.
        Me.cmbGroups.Enabled = Not Me.chkAllGroups.Checked
    End Sub
End Class
