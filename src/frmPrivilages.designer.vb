<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrivilages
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents cmbUsers As System.Windows.Forms.ComboBox
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents lstDeniedSystems As System.Windows.Forms.ListBox
    Friend WithEvents lstDeniedProcedures As System.Windows.Forms.ListBox
    Friend WithEvents lstAllowedProcedures As System.Windows.Forms.ListBox
    Friend WithEvents btnAllowSystem As System.Windows.Forms.Button
    Friend WithEvents btnDenySystem As System.Windows.Forms.Button
    Friend WithEvents btnAllowProcedure As System.Windows.Forms.Button
    Friend WithEvents btmDenyProcedure As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents chkDeniedSystems As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeniedProcedures As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowedProcedures As System.Windows.Forms.CheckBox
    Friend WithEvents lstAllowedSystems As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmbGroups As System.Windows.Forms.ComboBox
    Friend WithEvents chkUserGroups As System.Windows.Forms.CheckBox
    Friend WithEvents btnB As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrivilages))
        Me.lblUser = New System.Windows.Forms.Label
        Me.cmbUsers = New System.Windows.Forms.ComboBox
        Me.lblUserName = New System.Windows.Forms.Label
        Me.lstDeniedSystems = New System.Windows.Forms.ListBox
        Me.lstDeniedProcedures = New System.Windows.Forms.ListBox
        Me.lstAllowedProcedures = New System.Windows.Forms.ListBox
        Me.btnAllowSystem = New System.Windows.Forms.Button
        Me.btnDenySystem = New System.Windows.Forms.Button
        Me.btnAllowProcedure = New System.Windows.Forms.Button
        Me.btmDenyProcedure = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.chkDeniedSystems = New System.Windows.Forms.CheckBox
        Me.chkDeniedProcedures = New System.Windows.Forms.CheckBox
        Me.chkAllowedProcedures = New System.Windows.Forms.CheckBox
        Me.lstAllowedSystems = New System.Windows.Forms.CheckedListBox
        Me.cmbGroups = New System.Windows.Forms.ComboBox
        Me.chkUserGroups = New System.Windows.Forms.CheckBox
        Me.btnB = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblUser
        '
        Me.lblUser.Location = New System.Drawing.Point(552, 10)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(72, 16)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = "اسم المستخدم"
        '
        'cmbUsers
        '
        Me.cmbUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsers.Location = New System.Drawing.Point(392, 8)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Size = New System.Drawing.Size(160, 21)
        Me.cmbUsers.TabIndex = 1
        '
        'lblUserName
        '
        Me.lblUserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserName.Location = New System.Drawing.Point(56, 9)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(328, 19)
        Me.lblUserName.TabIndex = 2
        '
        'lstDeniedSystems
        '
        Me.lstDeniedSystems.Location = New System.Drawing.Point(344, 72)
        Me.lstDeniedSystems.Name = "lstDeniedSystems"
        Me.lstDeniedSystems.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstDeniedSystems.Size = New System.Drawing.Size(272, 199)
        Me.lstDeniedSystems.TabIndex = 4
        '
        'lstDeniedProcedures
        '
        Me.lstDeniedProcedures.Location = New System.Drawing.Point(344, 312)
        Me.lstDeniedProcedures.Name = "lstDeniedProcedures"
        Me.lstDeniedProcedures.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstDeniedProcedures.Size = New System.Drawing.Size(272, 199)
        Me.lstDeniedProcedures.TabIndex = 6
        '
        'lstAllowedProcedures
        '
        Me.lstAllowedProcedures.Location = New System.Drawing.Point(8, 312)
        Me.lstAllowedProcedures.Name = "lstAllowedProcedures"
        Me.lstAllowedProcedures.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstAllowedProcedures.Size = New System.Drawing.Size(272, 199)
        Me.lstAllowedProcedures.TabIndex = 7
        '
        'btnAllowSystem
        '
        Me.btnAllowSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnAllowSystem.Location = New System.Drawing.Point(288, 149)
        Me.btnAllowSystem.Name = "btnAllowSystem"
        Me.btnAllowSystem.Size = New System.Drawing.Size(50, 24)
        Me.btnAllowSystem.TabIndex = 8
        Me.btnAllowSystem.Text = ">>>>"
        '
        'btnDenySystem
        '
        Me.btnDenySystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnDenySystem.Location = New System.Drawing.Point(288, 181)
        Me.btnDenySystem.Name = "btnDenySystem"
        Me.btnDenySystem.Size = New System.Drawing.Size(50, 24)
        Me.btnDenySystem.TabIndex = 9
        Me.btnDenySystem.Text = "<<<<"
        '
        'btnAllowProcedure
        '
        Me.btnAllowProcedure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnAllowProcedure.Location = New System.Drawing.Point(288, 389)
        Me.btnAllowProcedure.Name = "btnAllowProcedure"
        Me.btnAllowProcedure.Size = New System.Drawing.Size(50, 24)
        Me.btnAllowProcedure.TabIndex = 10
        Me.btnAllowProcedure.Text = ">>>>"
        '
        'btmDenyProcedure
        '
        Me.btmDenyProcedure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btmDenyProcedure.Location = New System.Drawing.Point(288, 421)
        Me.btmDenyProcedure.Name = "btmDenyProcedure"
        Me.btmDenyProcedure.Size = New System.Drawing.Size(50, 24)
        Me.btmDenyProcedure.TabIndex = 11
        Me.btmDenyProcedure.Text = "<<<<"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(436, 520)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(88, 24)
        Me.btnSave.TabIndex = 12
        Me.btnSave.Text = "حفظ"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(100, 520)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "إلغاء"
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'chkDeniedSystems
        '
        Me.chkDeniedSystems.Location = New System.Drawing.Point(456, 48)
        Me.chkDeniedSystems.Name = "chkDeniedSystems"
        Me.chkDeniedSystems.Size = New System.Drawing.Size(160, 16)
        Me.chkDeniedSystems.TabIndex = 14
        Me.chkDeniedSystems.Text = "اختيار الكل"
        '
        'chkDeniedProcedures
        '
        Me.chkDeniedProcedures.Location = New System.Drawing.Point(456, 288)
        Me.chkDeniedProcedures.Name = "chkDeniedProcedures"
        Me.chkDeniedProcedures.Size = New System.Drawing.Size(160, 16)
        Me.chkDeniedProcedures.TabIndex = 16
        Me.chkDeniedProcedures.Text = "اختيار الكل"
        '
        'chkAllowedProcedures
        '
        Me.chkAllowedProcedures.Location = New System.Drawing.Point(120, 288)
        Me.chkAllowedProcedures.Name = "chkAllowedProcedures"
        Me.chkAllowedProcedures.Size = New System.Drawing.Size(160, 16)
        Me.chkAllowedProcedures.TabIndex = 17
        Me.chkAllowedProcedures.Text = "اختيار الكل"
        '
        'lstAllowedSystems
        '
        Me.lstAllowedSystems.Location = New System.Drawing.Point(8, 72)
        Me.lstAllowedSystems.Name = "lstAllowedSystems"
        Me.lstAllowedSystems.Size = New System.Drawing.Size(272, 199)
        Me.lstAllowedSystems.TabIndex = 18
        '
        'cmbGroups
        '
        Me.cmbGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroups.Location = New System.Drawing.Point(8, 46)
        Me.cmbGroups.Name = "cmbGroups"
        Me.cmbGroups.Size = New System.Drawing.Size(160, 21)
        Me.cmbGroups.TabIndex = 20
        '
        'chkUserGroups
        '
        Me.chkUserGroups.Location = New System.Drawing.Point(168, 48)
        Me.chkUserGroups.Name = "chkUserGroups"
        Me.chkUserGroups.Size = New System.Drawing.Size(112, 16)
        Me.chkUserGroups.TabIndex = 21
        Me.chkUserGroups.Text = "مجموعات المستخدمين"
        '
        'btnB
        '
        Me.btnB.Image = CType(resources.GetObject("btnB.Image"), System.Drawing.Image)
        Me.btnB.Location = New System.Drawing.Point(440, 40)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(40, 23)
        Me.btnB.TabIndex = 23
        '
        'frmPrivilages
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 550)
        Me.Controls.Add(Me.btnB)
        Me.Controls.Add(Me.cmbGroups)
        Me.Controls.Add(Me.chkUserGroups)
        Me.Controls.Add(Me.lstAllowedSystems)
        Me.Controls.Add(Me.chkAllowedProcedures)
        Me.Controls.Add(Me.chkDeniedProcedures)
        Me.Controls.Add(Me.chkDeniedSystems)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btmDenyProcedure)
        Me.Controls.Add(Me.btnAllowProcedure)
        Me.Controls.Add(Me.btnDenySystem)
        Me.Controls.Add(Me.btnAllowSystem)
        Me.Controls.Add(Me.lstAllowedProcedures)
        Me.Controls.Add(Me.lstDeniedProcedures)
        Me.Controls.Add(Me.lstDeniedSystems)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.cmbUsers)
        Me.Controls.Add(Me.lblUser)
        Me.Name = "frmPrivilages"
        Me.ResumeLayout(False)

    End Sub

End Class
