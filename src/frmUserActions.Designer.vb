Partial Class frmUserActions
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

    Friend WithEvents grdLog As System.Windows.Forms.DataGrid
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents cmbTable As System.Windows.Forms.ComboBox
    Friend WithEvents btnLog As System.Windows.Forms.Button
    Friend WithEvents dsTables As dsReports
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents daTables As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents ChkUser As System.Windows.Forms.CheckBox
    Friend WithEvents dtUpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUserActions))
        Me.grdLog = New System.Windows.Forms.DataGrid
        Me.lblTableName = New System.Windows.Forms.Label
        Me.cmbTable = New System.Windows.Forms.ComboBox
        Me.dsTables = New dsReports
        Me.btnLog = New System.Windows.Forms.Button
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.daTables = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.ChkUser = New System.Windows.Forms.CheckBox
        Me.dtUpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblFromDate = New System.Windows.Forms.Label
        CType(Me.grdLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsTables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdLog
        '
        Me.grdLog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdLog.CaptionVisible = False
        Me.grdLog.DataMember = ""
        Me.grdLog.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdLog.Location = New System.Drawing.Point(0, 96)
        Me.grdLog.Name = "grdLog"
        Me.grdLog.ReadOnly = True
        Me.grdLog.Size = New System.Drawing.Size(628, 248)
        Me.grdLog.TabIndex = 0
        '
        'lblTableName
        '
        Me.lblTableName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTableName.Location = New System.Drawing.Point(532, 6)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(80, 21)
        Me.lblTableName.TabIndex = 1
        Me.lblTableName.Text = "اسم الشاشة"
        '
        'cmbTable
        '
        Me.cmbTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTable.DataSource = Me.dsTables.cmnUserActions
        Me.cmbTable.DisplayMember = "actionType"
        Me.cmbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTable.Location = New System.Drawing.Point(208, 6)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(320, 21)
        Me.cmbTable.TabIndex = 2
        Me.cmbTable.ValueMember = "actionType"
        '
        'dsTables
        '
        Me.dsTables.DataSetName = "dsReports"
        Me.dsTables.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'btnLog
        '
        Me.btnLog.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLog.Location = New System.Drawing.Point(8, 6)
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Size = New System.Drawing.Size(72, 21)
        Me.btnLog.TabIndex = 3
        Me.btnLog.Text = "تنفيذ"
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'daTables
        '
        Me.daTables.SelectCommand = Me.SqlSelectCommand2
        Me.daTables.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnUserActions", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("actionType", "actionType")})})
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT actionType FROM cmnUserActions GROUP BY actionType"
        Me.SqlSelectCommand2.Connection = Me.cnPririnor
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT actionType FROM cmnUserActions GROUP BY actionType"
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(8, 56)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(32, 32)
        Me.btnSave.TabIndex = 45
        '
        'txtUser
        '
        Me.txtUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUser.Enabled = False
        Me.txtUser.Location = New System.Drawing.Point(428, 31)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.TabIndex = 55
        Me.txtUser.Tag = "USER"
        Me.txtUser.Text = ""
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUserName.Location = New System.Drawing.Point(12, 31)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(412, 22)
        Me.lblUserName.TabIndex = 56
        '
        'ChkUser
        '
        Me.ChkUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ChkUser.Location = New System.Drawing.Point(508, 29)
        Me.ChkUser.Name = "ChkUser"
        Me.ChkUser.TabIndex = 57
        Me.ChkUser.Tag = "For User"
        Me.ChkUser.Text = "اسم المستخدم"
        '
        'dtUpToDate
        '
        Me.dtUpToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtUpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtUpToDate.Location = New System.Drawing.Point(200, 55)
        Me.dtUpToDate.Name = "dtUpToDate"
        Me.dtUpToDate.Size = New System.Drawing.Size(100, 20)
        Me.dtUpToDate.TabIndex = 62
        Me.dtUpToDate.Tag = "To Date"
        '
        'dtFromDate
        '
        Me.dtFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(428, 55)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(100, 20)
        Me.dtFromDate.TabIndex = 61
        Me.dtFromDate.Tag = "From Date"
        '
        'lblToDate
        '
        Me.lblToDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblToDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblToDate.Location = New System.Drawing.Point(264, 54)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.TabIndex = 64
        Me.lblToDate.Text = "الى تاريخ"
        '
        'lblFromDate
        '
        Me.lblFromDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFromDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblFromDate.Location = New System.Drawing.Point(512, 57)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(100, 16)
        Me.lblFromDate.TabIndex = 63
        Me.lblFromDate.Text = "من تاريخ"
        '
        'frmUserActions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(624, 350)
        Me.Controls.Add(Me.dtUpToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me.lblToDate)
        Me.Controls.Add(Me.lblFromDate)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.ChkUser)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnLog)
        Me.Controls.Add(Me.cmbTable)
        Me.Controls.Add(Me.lblTableName)
        Me.Controls.Add(Me.grdLog)
        Me.Name = "frmUserActions"
        Me.Text = "frmUserActions"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.grdLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
