Partial Class frmAccessLevelsReport

#Region "Windows Form Designer generated code "

    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlSelectCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsLookup As SecurityLibrary.dsLookup
    Friend WithEvents daReport As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents dsReports As SecurityLibrary.dsReports
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents daSystems As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents chkAllSystems As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSystems As System.Windows.Forms.ComboBox
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.SqlSelectCommand3 = New System.Data.SqlClient.SqlCommand
        Me.daSystems = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.dsLookup = New SecurityLibrary.dsLookup
        Me.daReport = New System.Data.SqlClient.SqlDataAdapter
        Me.dsReports = New SecurityLibrary.dsReports
        Me.btnOk = New System.Windows.Forms.Button
        Me.chkAllSystems = New System.Windows.Forms.CheckBox
        Me.cmbSystems = New System.Windows.Forms.ComboBox
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'SqlSelectCommand3
        '
        Me.SqlSelectCommand3.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand3.Connection = Me.cnPririnor
        '
        'daSystems
        '
        Me.daSystems.SelectCommand = Me.SqlSelectCommand1
        Me.daSystems.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnSystems", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("systemNo", "systemNo"), New System.Data.Common.DataColumnMapping("systemNameAr", "systemNameAr"), New System.Data.Common.DataColumnMapping("systemNameEn", "systemNameEn")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT systemNo, systemNameAr, systemNameEn FROM cmnSystems"
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        '
        'dsLookup
        '
        Me.dsLookup.DataSetName = "dsLookup"
        Me.dsLookup.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'daReport
        '
        Me.daReport.SelectCommand = Me.SqlSelectCommand3
        Me.daReport.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "rptSharesPortfolioRep_WithDate", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("Security", "Security"), New System.Data.Common.DataColumnMapping("Date", "Date"), New System.Data.Common.DataColumnMapping("Type", "Type"), New System.Data.Common.DataColumnMapping("Amount", "Amount"), New System.Data.Common.DataColumnMapping("Shares", "Shares"), New System.Data.Common.DataColumnMapping("SecurityNameAr", "SecurityNameAr"), New System.Data.Common.DataColumnMapping("SectorNameAr", "SectorNameAr"), New System.Data.Common.DataColumnMapping("CountryNameAr", "CountryNameAr"), New System.Data.Common.DataColumnMapping("NameAr", "NameAr"), New System.Data.Common.DataColumnMapping("MidConversionRate", "MidConversionRate"), New System.Data.Common.DataColumnMapping("Ticker", "Ticker"), New System.Data.Common.DataColumnMapping("DealReference", "DealReference"), New System.Data.Common.DataColumnMapping("CapitalValue", "CapitalValue"), New System.Data.Common.DataColumnMapping("LastPrice", "LastPrice"), New System.Data.Common.DataColumnMapping("Security1", "Security1"), New System.Data.Common.DataColumnMapping("LastDate", "LastDate")})})
        '
        'dsReports
        '
        Me.dsReports.DataSetName = "dsReports"
        Me.dsReports.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(8, 8)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 29
        Me.btnOk.Text = "تنفيذ"
        '
        'chkAllSystems
        '
        Me.chkAllSystems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAllSystems.Checked = True
        Me.chkAllSystems.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllSystems.Location = New System.Drawing.Point(776, 16)
        Me.chkAllSystems.Name = "chkAllSystems"
        Me.chkAllSystems.Size = New System.Drawing.Size(112, 16)
        Me.chkAllSystems.TabIndex = 25
        Me.chkAllSystems.Text = "جميع الانظمة"
        '
        'cmbSystems
        '
        Me.cmbSystems.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSystems.DataSource = Me.dsLookup
        Me.cmbSystems.DisplayMember = "cmnSystems.systemNameAr"
        Me.cmbSystems.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSystems.Enabled = False
        Me.cmbSystems.Location = New System.Drawing.Point(600, 14)
        Me.cmbSystems.Name = "cmbSystems"
        Me.cmbSystems.Size = New System.Drawing.Size(176, 21)
        Me.cmbSystems.TabIndex = 28
        Me.cmbSystems.ValueMember = "cmnSystems.systemNo"
        '
        'CrystalReportViewer1
        '
        Me.CrystalReportViewer1.ActiveViewIndex = -1
        Me.CrystalReportViewer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CrystalReportViewer1.DisplayGroupTree = False
        Me.CrystalReportViewer1.Location = New System.Drawing.Point(7, 72)
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.CrystalReportViewer1.ReportSource = Nothing
        Me.CrystalReportViewer1.Size = New System.Drawing.Size(888, 328)
        Me.CrystalReportViewer1.TabIndex = 30
        '
        'frmAccessLevelsReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(902, 412)
        Me.Controls.Add(Me.cmbSystems)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkAllSystems)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Name = "frmAccessLevelsReport"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
