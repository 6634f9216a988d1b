<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupport
    Inherits Common.frmGeneralForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents prog As System.Windows.Forms.ProgressBar
    Friend WithEvents chk As System.Windows.Forms.CheckBox
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents btnBackUp As System.Windows.Forms.Button
    Friend WithEvents btnRestor As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnShrink As System.Windows.Forms.Button
    Friend WithEvents lblRestor As System.Windows.Forms.Label
    Friend WithEvents txtbath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrows As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDataBase As System.Windows.Forms.TextBox
    Friend WithEvents txtDataFile As System.Windows.Forms.TextBox
    Friend WithEvents txtLogFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnBrows2 As System.Windows.Forms.Button
    Friend WithEvents txtbathSave As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.btnBackUp = New System.Windows.Forms.Button
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.prog = New System.Windows.Forms.ProgressBar
        Me.chk = New System.Windows.Forms.CheckBox
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.btnRestor = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.lblRestor = New System.Windows.Forms.Label
        Me.txtbath = New System.Windows.Forms.TextBox
        Me.btnBrows = New System.Windows.Forms.Button
        Me.btnShrink = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtbathSave = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnBrows2 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txtDataBase = New System.Windows.Forms.TextBox
        Me.txtDataFile = New System.Windows.Forms.TextBox
        Me.txtLogFile = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnBackUp
        '
        Me.btnBackUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBackUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnBackUp.Location = New System.Drawing.Point(16, 64)
        Me.btnBackUp.Name = "btnBackUp"
        Me.btnBackUp.Size = New System.Drawing.Size(107, 22)
        Me.btnBackUp.TabIndex = 0
        Me.btnBackUp.Text = "Back Up Data"
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'prog
        '
        Me.prog.Location = New System.Drawing.Point(0, 544)
        Me.prog.Name = "prog"
        Me.prog.Size = New System.Drawing.Size(280, 8)
        Me.prog.TabIndex = 1
        Me.prog.Visible = False
        '
        'chk
        '
        Me.chk.Location = New System.Drawing.Point(256, 560)
        Me.chk.Name = "chk"
        Me.chk.Size = New System.Drawing.Size(56, 16)
        Me.chk.TabIndex = 3
        Me.chk.Text = "Close"
        Me.chk.Visible = False
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnBalanceService", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("NameAr", "NameAr"), New System.Data.Common.DataColumnMapping("ID", "ID")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT NameAr, ID FROM cmnBalanceService"
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        '
        'btnRestor
        '
        Me.btnRestor.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRestor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnRestor.Location = New System.Drawing.Point(16, 64)
        Me.btnRestor.Name = "btnRestor"
        Me.btnRestor.Size = New System.Drawing.Size(107, 22)
        Me.btnRestor.TabIndex = 4
        Me.btnRestor.Text = "Restore Data"
        '
        'btnExit
        '
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnExit.Location = New System.Drawing.Point(432, 480)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(107, 22)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "Exit"
        '
        'lblRestor
        '
        Me.lblRestor.AutoSize = True
        Me.lblRestor.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblRestor.Location = New System.Drawing.Point(8, 32)
        Me.lblRestor.Name = "lblRestor"
        Me.lblRestor.Size = New System.Drawing.Size(116, 17)
        Me.lblRestor.TabIndex = 6
        Me.lblRestor.Text = "Select File To Restore"
        '
        'txtbath
        '
        Me.txtbath.Enabled = False
        Me.txtbath.ForeColor = System.Drawing.Color.Red
        Me.txtbath.Location = New System.Drawing.Point(128, 32)
        Me.txtbath.Name = "txtbath"
        Me.txtbath.Size = New System.Drawing.Size(304, 21)
        Me.txtbath.TabIndex = 7
        Me.txtbath.Tag = "Select File To Restore"
        Me.txtbath.Text = ""
        '
        'btnBrows
        '
        Me.btnBrows.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrows.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnBrows.Location = New System.Drawing.Point(448, 32)
        Me.btnBrows.Name = "btnBrows"
        Me.btnBrows.TabIndex = 8
        Me.btnBrows.Text = "Browse"
        '
        'btnShrink
        '
        Me.btnShrink.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnShrink.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnShrink.Location = New System.Drawing.Point(16, 32)
        Me.btnShrink.Name = "btnShrink"
        Me.btnShrink.Size = New System.Drawing.Size(107, 22)
        Me.btnShrink.TabIndex = 9
        Me.btnShrink.Text = "Shrink Data"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtbathSave)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.btnBrows2)
        Me.GroupBox1.Controls.Add(Me.btnBackUp)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 96)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Back Up Database"
        '
        'txtbathSave
        '
        Me.txtbathSave.Enabled = False
        Me.txtbathSave.Location = New System.Drawing.Point(128, 30)
        Me.txtbathSave.Name = "txtbathSave"
        Me.txtbathSave.Size = New System.Drawing.Size(304, 21)
        Me.txtbathSave.TabIndex = 3
        Me.txtbathSave.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Tag = "Select Path To Save File"
        Me.Label4.Text = "Select Path To Save File"
        '
        'btnBrows2
        '
        Me.btnBrows2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBrows2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnBrows2.Location = New System.Drawing.Point(448, 29)
        Me.btnBrows2.Name = "btnBrows2"
        Me.btnBrows2.TabIndex = 1
        Me.btnBrows2.Text = "Browse"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnBrows)
        Me.GroupBox2.Controls.Add(Me.txtbath)
        Me.GroupBox2.Controls.Add(Me.lblRestor)
        Me.GroupBox2.Controls.Add(Me.btnRestor)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(8, 288)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(528, 104)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Restor Database"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnShrink)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(8, 408)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(528, 64)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Shrink Database"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtDataBase)
        Me.GroupBox4.Controls.Add(Me.txtDataFile)
        Me.GroupBox4.Controls.Add(Me.txtLogFile)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(520, 152)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Database Information's"
        '
        'txtDataBase
        '
        Me.txtDataBase.Enabled = False
        Me.txtDataBase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtDataBase.Location = New System.Drawing.Point(128, 40)
        Me.txtDataBase.Name = "txtDataBase"
        Me.txtDataBase.Size = New System.Drawing.Size(192, 21)
        Me.txtDataBase.TabIndex = 4
        Me.txtDataBase.Tag = "Batabase Name"
        Me.txtDataBase.Text = ""
        '
        'txtDataFile
        '
        Me.txtDataFile.Enabled = False
        Me.txtDataFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtDataFile.Location = New System.Drawing.Point(128, 80)
        Me.txtDataFile.Name = "txtDataFile"
        Me.txtDataFile.Size = New System.Drawing.Size(192, 21)
        Me.txtDataFile.TabIndex = 5
        Me.txtDataFile.Tag = "Data File Name"
        Me.txtDataFile.Text = ""
        '
        'txtLogFile
        '
        Me.txtLogFile.Enabled = False
        Me.txtLogFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtLogFile.Location = New System.Drawing.Point(128, 120)
        Me.txtLogFile.Name = "txtLogFile"
        Me.txtLogFile.Size = New System.Drawing.Size(192, 21)
        Me.txtLogFile.TabIndex = 6
        Me.txtLogFile.Tag = "Log File Name"
        Me.txtLogFile.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Database Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(8, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Data File Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(8, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Log File Name"
        '
        'frmSupport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CancelButton = Me.btnExit
        Me.ClientSize = New System.Drawing.Size(544, 506)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.chk)
        Me.Controls.Add(Me.prog)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSupport"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Update"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
