<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginTrialsError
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtUpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents dg As System.Windows.Forms.DataGrid
    Friend WithEvents daRep As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsReports As SecurityLibrary.dsReports
    Friend WithEvents ts As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents colUser As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colDate As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colIP As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colCName As System.Windows.Forms.DataGridTextBoxColumn

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.dtUpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.dg = New System.Windows.Forms.DataGrid
        Me.dsReports = New SecurityLibrary.dsReports
        Me.daRep = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.ts = New System.Windows.Forms.DataGridTableStyle
        Me.colUser = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colDate = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colIP = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colCName = New System.Windows.Forms.DataGridTextBoxColumn
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtUpToDate
        '
        Me.dtUpToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtUpToDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtUpToDate.Location = New System.Drawing.Point(344, 8)
        Me.dtUpToDate.Name = "dtUpToDate"
        Me.dtUpToDate.Size = New System.Drawing.Size(100, 20)
        Me.dtUpToDate.TabIndex = 43
        '
        'dtFromDate
        '
        Me.dtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtFromDate.Location = New System.Drawing.Point(528, 8)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(100, 20)
        Me.dtFromDate.TabIndex = 42
        '
        'lblToDate
        '
        Me.lblToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblToDate.Location = New System.Drawing.Point(392, 8)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.TabIndex = 45
        Me.lblToDate.Text = "الى تاريخ"
        '
        'lblFromDate
        '
        Me.lblFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFromDate.Location = New System.Drawing.Point(584, 8)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.TabIndex = 44
        Me.lblFromDate.Text = "من تاريخ"
        '
        'btnOk
        '
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(8, 8)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.TabIndex = 66
        Me.btnOk.Text = "تنفيذ"
        '
        'dg
        '
        Me.dg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dg.DataMember = "cmnLoginTrials"
        Me.dg.DataSource = Me.dsReports
        Me.dg.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dg.Location = New System.Drawing.Point(6, 40)
        Me.dg.Name = "dg"
        Me.dg.Size = New System.Drawing.Size(688, 328)
        Me.dg.TabIndex = 67
        Me.dg.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.ts})
        '
        'dsReports
        '
        Me.dsReports.DataSetName = "dsReports"
        Me.dsReports.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'daRep
        '
        Me.daRep.SelectCommand = Me.SqlSelectCommand1
        Me.daRep.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnLoginTrials", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("logDate", "logDate"), New System.Data.Common.DataColumnMapping("logDate1", "logDate1"), New System.Data.Common.DataColumnMapping("IPAddress", "IPAddress"), New System.Data.Common.DataColumnMapping("ComputerName", "ComputerName"), New System.Data.Common.DataColumnMapping("userId", "userId"), New System.Data.Common.DataColumnMapping("Password", "Password")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT logDate, logDate1, IPAddress, ComputerName, userId, Password FROM cmnLoginTrials WHERE (logDate BETWEEN @Date AND @ToDate)"
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        Me.SqlSelectCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Date", System.Data.SqlDbType.DateTime, 8, "logDate"))
        Me.SqlSelectCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ToDate", System.Data.SqlDbType.DateTime, 8, "logDate"))
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'ts
        '
        Me.ts.DataGrid = Me.dg
        Me.ts.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.colUser, Me.colDate, Me.colIP, Me.colCName})
        Me.ts.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ts.MappingName = "cmnLoginTrials"
        '
        'colUser
        '
        Me.colUser.Format = ""
        Me.colUser.FormatInfo = Nothing
        Me.colUser.HeaderText = "اسم المستخدم"
        Me.colUser.MappingName = "userId"
        Me.colUser.NullText = ""
        Me.colUser.ReadOnly = True
        Me.colUser.Width = 75
        '
        'colDate
        '
        Me.colDate.Format = ""
        Me.colDate.FormatInfo = Nothing
        Me.colDate.HeaderText = "التاريخ"
        Me.colDate.MappingName = "logDate"
        Me.colDate.NullText = ""
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 150
        '
        'colIP
        '
        Me.colIP.Format = ""
        Me.colIP.FormatInfo = Nothing
        Me.colIP.HeaderText = "عنوان الجهاز"
        Me.colIP.MappingName = "IPAddress"
        Me.colIP.NullText = ""
        Me.colIP.ReadOnly = True
        '
        'colCName
        '
        Me.colCName.Format = ""
        Me.colCName.FormatInfo = Nothing
        Me.colCName.HeaderText = "اسم الجهاز"
        Me.colCName.MappingName = "ComputerName"
        Me.colCName.NullText = ""
        Me.colCName.ReadOnly = True
        Me.colCName.Width = 150
        '
        'frmLoginTrialsError
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(696, 378)
        Me.Controls.Add(Me.dg)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dtUpToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me.lblToDate)
        Me.Controls.Add(Me.lblFromDate)
        Me.Name = "frmLoginTrialsError"
        Me.Text = "frmLoginTrialsError"
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
