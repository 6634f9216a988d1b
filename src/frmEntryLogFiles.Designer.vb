Partial Class frmEntryLogFiles
    Inherits Common.frmGeneralForm

    Friend WithEvents grdLog As System.Windows.Forms.DataGrid
    Friend WithEvents lblTableName As System.Windows.Forms.Label
    Friend WithEvents cmbTable As System.Windows.Forms.ComboBox
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents daTables As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsTables As SecurityLibrary.dsLookup
    Friend WithEvents dtUpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtFromDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblToDate As System.Windows.Forms.Label
    Friend WithEvents lblFromDate As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnLog As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources1 As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEntryLogFiles))
        Me.grdLog = New System.Windows.Forms.DataGrid
        Me.lblTableName = New System.Windows.Forms.Label
        Me.cmbTable = New System.Windows.Forms.ComboBox
        Me.dsTables = New SecurityLibrary.dsLookup
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.daTables = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.dtUpToDate = New System.Windows.Forms.DateTimePicker
        Me.dtFromDate = New System.Windows.Forms.DateTimePicker
        Me.lblToDate = New System.Windows.Forms.Label
        Me.lblFromDate = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnLog = New System.Windows.Forms.Button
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
        Me.grdLog.Location = New System.Drawing.Point(0, 72)
        Me.grdLog.Name = "grdLog"
        Me.grdLog.ReadOnly = True
        Me.grdLog.Size = New System.Drawing.Size(536, 192)
        Me.grdLog.TabIndex = 0
        '
        'lblTableName
        '
        Me.lblTableName.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.lblTableName.Location = New System.Drawing.Point(440, 10)
        Me.lblTableName.Name = "lblTableName"
        Me.lblTableName.Size = New System.Drawing.Size(80, 21)
        Me.lblTableName.TabIndex = 1
        Me.lblTableName.Text = "اسم الجدول"
        '
        'cmbTable
        '
        Me.cmbTable.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.cmbTable.DataSource = Me.dsTables.logReports
        Me.cmbTable.DisplayMember = "TableNameAr"
        Me.cmbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTable.Location = New System.Drawing.Point(296, 10)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(168, 21)
        Me.cmbTable.TabIndex = 2
        Me.cmbTable.ValueMember = "tableName"
        '
        'dsTables
        '
        Me.dsTables.DataSetName = "dsLookup"
        Me.dsTables.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(resources1.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'daTables
        '
        Me.daTables.SelectCommand = Me.SqlSelectCommand1
        Me.daTables.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "logReports", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("logReport", "logReport"), New System.Data.Common.DataColumnMapping("TableNameAr", "TableNameAr"), New System.Data.Common.DataColumnMapping("TableNameEn", "TableNameEn"), New System.Data.Common.DataColumnMapping("tableName", "tableName"), New System.Data.Common.DataColumnMapping("idFieldName", "idFieldName")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT logReport, TableNameAr, TableNameEn, tableName, idFieldName FROM logRepor" & _
        "ts"
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        '
        'dtUpToDate
        '
        Me.dtUpToDate.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.dtUpToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtUpToDate.Location = New System.Drawing.Point(184, 35)
        Me.dtUpToDate.Name = "dtUpToDate"
        Me.dtUpToDate.Size = New System.Drawing.Size(100, 20)
        Me.dtUpToDate.TabIndex = 39
        '
        'dtFromDate
        '
        Me.dtFromDate.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.dtFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtFromDate.Location = New System.Drawing.Point(364, 35)
        Me.dtFromDate.Name = "dtFromDate"
        Me.dtFromDate.Size = New System.Drawing.Size(100, 20)
        Me.dtFromDate.TabIndex = 38
        '
        'lblToDate
        '
        Me.lblToDate.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.lblToDate.Location = New System.Drawing.Point(232, 34)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.TabIndex = 41
        Me.lblToDate.Text = "الى تاريخ"
        '
        'lblFromDate
        '
        Me.lblFromDate.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.lblFromDate.Location = New System.Drawing.Point(420, 34)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.TabIndex = 40
        Me.lblFromDate.Text = "من تاريخ"
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(0, 0)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(32, 32)
        Me.btnSave.TabIndex = 46
        '
        'btnLog
        '
        Me.btnLog.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnLog.Location = New System.Drawing.Point(260, 10)
        Me.btnLog.Name = "btnLog"
        Me.btnLog.Size = New System.Drawing.Size(24, 21)
        Me.btnLog.TabIndex = 47
        Me.btnLog.Text = "..."
        '
        'frmEntryLogFiles
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(532, 266)
        Me.Controls.Add(Me.btnLog)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dtUpToDate)
        Me.Controls.Add(Me.dtFromDate)
        Me.Controls.Add(Me.lblToDate)
        Me.Controls.Add(Me.lblFromDate)
        Me.Controls.Add(Me.cmbTable)
        Me.Controls.Add(Me.lblTableName)
        Me.Controls.Add(Me.grdLog)
        Me.Name = "frmEntryLogFiles"
        Me.Text = "frmEntryLog"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.grdLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsTables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
