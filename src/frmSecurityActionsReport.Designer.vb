Option Strict Off
Option Explicit On 
Partial Class frmSecurityActionsReport
    Inherits Common.frmGeneralForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents ChkUser As System.Windows.Forms.CheckBox
    Friend WithEvents chkSystem As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSystem As System.Windows.Forms.ComboBox
    Friend WithEvents dtUpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents chkPrivilage As System.Windows.Forms.CheckBox
    Friend WithEvents cmbPrivilage As System.Windows.Forms.ComboBox
    Friend WithEvents chkPass As System.Windows.Forms.CheckBox
    Friend WithEvents chkFaild As System.Windows.Forms.CheckBox
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents daSystem As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents dsLookup As SecurityLibrary.dsLookup
    Friend WithEvents daAccessLevel As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents daReports As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsReports As SecurityLibrary.dsReports
    Friend WithEvents chkH As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim appSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.ChkUser = New System.Windows.Forms.CheckBox
        Me.chkSystem = New System.Windows.Forms.CheckBox
        Me.cmbSystem = New System.Windows.Forms.ComboBox
        Me.dsLookup = New SecurityLibrary.dsLookup
        Me.dtUpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.chkPrivilage = New System.Windows.Forms.CheckBox
        Me.cmbPrivilage = New System.Windows.Forms.ComboBox
        Me.chkPass = New System.Windows.Forms.CheckBox
        Me.chkFaild = New System.Windows.Forms.CheckBox
        Me.daSystem = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.daAccessLevel = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand
        Me.btnOk = New System.Windows.Forms.Button
        Me.daReports = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand3 = New System.Data.SqlClient.SqlCommand
        Me.dsReports = New SecurityLibrary.dsReports
        Me.chkH = New System.Windows.Forms.CheckBox
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(3, 108)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ReportSource = Nothing
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(888, 304)
        Me.CrystalReportViewer1.TabIndex = 50
        '
        'txtUser
        '
        Me.txtUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUser.Enabled = False
        Me.txtUser.Location = New System.Drawing.Point(704, 8)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.TabIndex = 51
        Me.txtUser.Tag = "USER"
        Me.txtUser.Text = ""
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserName.Location = New System.Drawing.Point(285, 8)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(416, 20)
        Me.lblUserName.TabIndex = 53
        '
        'ChkUser
        '
        Me.ChkUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkUser.Location = New System.Drawing.Point(784, 8)
        Me.ChkUser.Name = "ChkUser"
        Me.ChkUser.TabIndex = 54
        Me.ChkUser.Tag = "For User"
        Me.ChkUser.Text = "اسم المستخدم"
        '
        'chkSystem
        '
        Me.chkSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSystem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSystem.Location = New System.Drawing.Point(784, 32)
        Me.chkSystem.Name = "chkSystem"
        Me.chkSystem.TabIndex = 55
        Me.chkSystem.Tag = "For System"
        Me.chkSystem.Text = "النظام"
        '
        'cmbSystem
        '
        Me.cmbSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSystem.DataSource = Me.dsLookup
        Me.cmbSystem.DisplayMember = "cmnSystems.systemNameAr"
        Me.cmbSystem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSystem.Enabled = False
        Me.cmbSystem.Location = New System.Drawing.Point(492, 32)
        Me.cmbSystem.Name = "cmbSystem"
        Me.cmbSystem.Size = New System.Drawing.Size(312, 21)
        Me.cmbSystem.TabIndex = 56
        Me.cmbSystem.Tag = "System"
        Me.cmbSystem.ValueMember = "cmnSystems.systemNo"
        '
        'dsLookup
        '
        Me.dsLookup.DataSetName = "dsLookup"
        Me.dsLookup.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'dtUpToDate
        '
        Me.dtUpToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtUpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtUpToDate.Location = New System.Drawing.Point(492, 80)
        Me.dtUpToDate.Name = "dtUpToDate"
        Me.dtUpToDate.Size = New System.Drawing.Size(100, 20)
        Me.dtUpToDate.TabIndex = 58
        Me.dtUpToDate.Tag = "To Date"
        '
        'dtFromDate
        '
        Me.dtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFromDate.Location = New System.Drawing.Point(705, 80)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(100, 20)
        Me.dtFromDate.TabIndex = 57
        Me.dtFromDate.Tag = "From Date"
        '
        'lblToDate
        '
        Me.lblToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblToDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblToDate.Location = New System.Drawing.Point(552, 80)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.TabIndex = 60
        Me.lblToDate.Text = "الى تاريخ"
        '
        'lblFromDate
        '
        Me.lblFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFromDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFromDate.Location = New System.Drawing.Point(788, 80)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(100, 16)
        Me.lblFromDate.TabIndex = 59
        Me.lblFromDate.Text = "من تاريخ"
        '
        'chkPrivilage
        '
        Me.chkPrivilage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPrivilage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPrivilage.Location = New System.Drawing.Point(784, 56)
        Me.chkPrivilage.Name = "chkPrivilage"
        Me.chkPrivilage.TabIndex = 61
        Me.chkPrivilage.Tag = "For Privilage"
        Me.chkPrivilage.Text = "الصلاحية"
        '
        'cmbPrivilage
        '
        Me.cmbPrivilage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPrivilage.DataSource = Me.dsLookup
        Me.cmbPrivilage.DisplayMember = "cmnAccessLevels.procedureNameAr"
        Me.cmbPrivilage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrivilage.Enabled = False
        Me.cmbPrivilage.Location = New System.Drawing.Point(492, 56)
        Me.cmbPrivilage.Name = "cmbPrivilage"
        Me.cmbPrivilage.Size = New System.Drawing.Size(312, 21)
        Me.cmbPrivilage.TabIndex = 62
        Me.cmbPrivilage.Tag = "Privilage"
        Me.cmbPrivilage.ValueMember = "cmnAccessLevels.procedurLevel"
        '
        'chkPass
        '
        Me.chkPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPass.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkPass.Location = New System.Drawing.Point(384, 32)
        Me.chkPass.Name = "chkPass"
        Me.chkPass.TabIndex = 63
        Me.chkPass.Tag = "Pass"
        Me.chkPass.Text = "اجتاز الصلاحية"
        '
        'chkFaild
        '
        Me.chkFaild.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFaild.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFaild.Location = New System.Drawing.Point(384, 56)
        Me.chkFaild.Name = "chkFaild"
        Me.chkFaild.TabIndex = 64
        Me.chkFaild.Tag = "Faild"
        Me.chkFaild.Text = "لم يجتز الصلاحية"
        '
        'daSystem
        '
        Me.daSystem.SelectCommand = Me.SqlSelectCommand1
        Me.daSystem.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnSystems", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("systemNo", "systemNo"), New System.Data.Common.DataColumnMapping("systemNameAr", "systemNameAr"), New System.Data.Common.DataColumnMapping("systemNameEn", "systemNameEn")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT systemNo, systemNameAr, systemNameEn FROM cmnSystems"
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(appSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'daAccessLevel
        '
        Me.daAccessLevel.SelectCommand = Me.SqlSelectCommand2
        Me.daAccessLevel.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnAccessLevels", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("system", "system"), New System.Data.Common.DataColumnMapping("procedurLevel", "procedurLevel"), New System.Data.Common.DataColumnMapping("wordNumber", "wordNumber"), New System.Data.Common.DataColumnMapping("procedureNameAr", "procedureNameAr"), New System.Data.Common.DataColumnMapping("procedureNameEn", "procedureNameEn")})})
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT system, procedurLevel, wordNumber, procedureNameAr, procedureNameEn FROM " & _
        "cmnAccessLevels WHERE (system = @System)"
        Me.SqlSelectCommand2.Connection = Me.cnPririnor
        Me.SqlSelectCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@System", System.Data.SqlDbType.Int, 4, "system"))
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(6, 8)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 65
        Me.btnOk.Text = "تنفيذ"
        '
        'daReports
        '
        Me.daReports.SelectCommand = Me.SqlSelectCommand3
        Me.daReports.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnSecurityActions", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("userId", "userId"), New System.Data.Common.DataColumnMapping("fullNameAr", "fullNameAr"), New System.Data.Common.DataColumnMapping("fullNameEn", "fullNameEn"), New System.Data.Common.DataColumnMapping("systemNameAr", "systemNameAr"), New System.Data.Common.DataColumnMapping("systemNameEn", "systemNameEn"), New System.Data.Common.DataColumnMapping("procedureNameAr", "procedureNameAr"), New System.Data.Common.DataColumnMapping("procedureNameEn", "procedureNameEn"), New System.Data.Common.DataColumnMapping("logDate", "logDate"), New System.Data.Common.DataColumnMapping("logDate1", "logDate1"), New System.Data.Common.DataColumnMapping("IPAddress", "IPAddress"), New System.Data.Common.DataColumnMapping("computerName", "computerName"), New System.Data.Common.DataColumnMapping("sucessful", "sucessful")})})
        '
        'SqlSelectCommand3
        '
        Me.SqlSelectCommand3.CommandText = "SELECT cmnUsers.userId, cmnUsers.fullNameAr, cmnUsers.fullNameEn, cmnSystems.syst" & _
        "emNameAr, cmnSystems.systemNameEn, cmnAccessLevels.procedureNameAr, cmnAccessLev" & _
        "els.procedureNameEn, cmnSecurityActions.logDate, cmnSecurityActions.logDate1, cm" & _
        "nSecurityActions.IPAddress, cmnSecurityActions.computerName, cmnSecurityActions." & _
        "sucessful, cmnUsers_1.userId AS User2 FROM cmnSecurityActions INNER JOIN cmnAcce" & _
        "ssLevels ON cmnSecurityActions.system = cmnAccessLevels.system AND cmnSecurityAc" & _
        "tions.procedurLevel = cmnAccessLevels.procedurLevel AND cmnSecurityActions.wordN" & _
        "umber = cmnAccessLevels.wordNumber AND cmnSecurityActions.system = cmnAccessLeve" & _
        "ls.system INNER JOIN cmnUsers ON cmnSecurityActions.userId = cmnUsers.id INNER J" & _
        "OIN cmnSystems ON cmnAccessLevels.system = cmnSystems.systemNo INNER JOIN cmnUse" & _
        "rs cmnUsers_1 ON cmnSecurityActions.userId1 = cmnUsers_1.id"
        Me.SqlSelectCommand3.Connection = Me.cnPririnor
        '
        'dsReports
        '
        Me.dsReports.DataSetName = "dsReports"
        Me.dsReports.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'chkH
        '
        Me.chkH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkH.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkH.Location = New System.Drawing.Point(296, 80)
        Me.chkH.Name = "chkH"
        Me.chkH.Size = New System.Drawing.Size(192, 24)
        Me.chkH.TabIndex = 66
        Me.chkH.Tag = "Higher Level"
        Me.chkH.Text = "استخدام صلاحية مستخدم آخر"
        '
        'frmSecurityActionsReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(894, 414)
        Me.Controls.Add(Me.cmbPrivilage)
        Me.Controls.Add(Me.cmbSystem)
        Me.Controls.Add(Me.chkH)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkFaild)
        Me.Controls.Add(Me.chkPass)
        Me.Controls.Add(Me.chkPrivilage)
        Me.Controls.Add(Me.dtUpToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me.lblToDate)
        Me.Controls.Add(Me.lblFromDate)
        Me.Controls.Add(Me.chkSystem)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.ChkUser)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Name = "frmSecurityActionsReport"
        Me.Tag = "Security Actions Report"
        Me.Text = "frmSecurityActionsReport"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
