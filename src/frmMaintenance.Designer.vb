Partial Public Class frmMaintenance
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
    Friend WithEvents con As System.Data.SqlClient.SqlConnection
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FoldBrow As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents btnShrink As System.Windows.Forms.Button
    Friend WithEvents txtDB As System.Windows.Forms.TextBox
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents txtConnect As System.Windows.Forms.TextBox
    Friend WithEvents txtLogFile As System.Windows.Forms.TextBox
    Friend WithEvents txtDataFile As System.Windows.Forms.TextBox
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppReader As New System.Configuration.AppSettingsReader()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMaintenance))
        Me.con = New System.Data.SqlClient.SqlConnection
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtConnect = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnConnect = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtDB = New System.Windows.Forms.TextBox
        Me.lblDB = New System.Windows.Forms.Label
        Me.btnShrink = New System.Windows.Forms.Button
        Me.txtLogFile = New System.Windows.Forms.TextBox
        Me.txtDataFile = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnBackup = New System.Windows.Forms.Button
        Me.FoldBrow = New System.Windows.Forms.FolderBrowserDialog
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'con
        '
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(320, 240)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtConnect)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnConnect)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 72)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Connect To DataBase"
        '
        'txtConnect
        '
        Me.txtConnect.Enabled = False
        Me.txtConnect.Location = New System.Drawing.Point(112, 30)
        Me.txtConnect.Name = "txtConnect"
        Me.txtConnect.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConnect.Size = New System.Drawing.Size(168, 20)
        Me.txtConnect.TabIndex = 0
        Me.txtConnect.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Password"
        '
        'btnConnect
        '
        Me.btnConnect.Enabled = False
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(312, 29)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(88, 23)
        Me.btnConnect.TabIndex = 1
        Me.btnConnect.Text = "Connect Data"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 271)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(424, 16)
        Me.StatusBar1.TabIndex = 5
        Me.StatusBar1.Text = "DataBase Maintenance"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDB)
        Me.GroupBox2.Controls.Add(Me.lblDB)
        Me.GroupBox2.Controls.Add(Me.btnShrink)
        Me.GroupBox2.Controls.Add(Me.txtLogFile)
        Me.GroupBox2.Controls.Add(Me.txtDataFile)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnBackup)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 96)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 136)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Back Up DataBase"
        '
        'txtDB
        '
        Me.txtDB.Enabled = False
        Me.txtDB.Location = New System.Drawing.Point(112, 17)
        Me.txtDB.Name = "txtDB"
        Me.txtDB.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtDB.Size = New System.Drawing.Size(168, 20)
        Me.txtDB.TabIndex = 0
        Me.txtDB.Text = ""
        '
        'lblDB
        '
        Me.lblDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblDB.Location = New System.Drawing.Point(16, 17)
        Me.lblDB.Name = "lblDB"
        Me.lblDB.TabIndex = 13
        Me.lblDB.Text = "DB Name"
        '
        'btnShrink
        '
        Me.btnShrink.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnShrink.Location = New System.Drawing.Point(280, 105)
        Me.btnShrink.Name = "btnShrink"
        Me.btnShrink.Size = New System.Drawing.Size(112, 23)
        Me.btnShrink.TabIndex = 4
        Me.btnShrink.Text = "Shrink"
        '
        'txtLogFile
        '
        Me.txtLogFile.Enabled = False
        Me.txtLogFile.Location = New System.Drawing.Point(112, 80)
        Me.txtLogFile.Name = "txtLogFile"
        Me.txtLogFile.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtLogFile.Size = New System.Drawing.Size(168, 20)
        Me.txtLogFile.TabIndex = 2
        Me.txtLogFile.Text = ""
        '
        'txtDataFile
        '
        Me.txtDataFile.Enabled = False
        Me.txtDataFile.Location = New System.Drawing.Point(112, 48)
        Me.txtDataFile.Name = "txtDataFile"
        Me.txtDataFile.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtDataFile.Size = New System.Drawing.Size(168, 20)
        Me.txtDataFile.TabIndex = 1
        Me.txtDataFile.Text = ""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Log File"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Data File"
        '
        'btnBackup
        '
        Me.btnBackup.Enabled = False
        Me.btnBackup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnBackup.Location = New System.Drawing.Point(32, 105)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(112, 23)
        Me.btnBackup.TabIndex = 3
        Me.btnBackup.Text = "Back Up Database"
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(AppReader.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)

        '
        'frmMaintenance
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(424, 287)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaintenance"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DB Maintenance"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
