<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
    Friend WithEvents lblMinLength As System.Windows.Forms.Label
    Friend WithEvents txtMinLength As System.Windows.Forms.TextBox
    Friend WithEvents lblLetters As System.Windows.Forms.Label
    Friend WithEvents lblChangeDays As System.Windows.Forms.Label
    Friend WithEvents txtPasswordChange As System.Windows.Forms.TextBox
    Friend WithEvents lblPasswordChange As System.Windows.Forms.Label
    Friend WithEvents lblExpiryDays As System.Windows.Forms.Label
    Friend WithEvents txtExpiryInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblExpiryInterval As System.Windows.Forms.Label
    Friend WithEvents chkAlphaNumeric As System.Windows.Forms.CheckBox
    Friend WithEvents chkUniquePassword As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMinLength = New System.Windows.Forms.Label
        Me.txtMinLength = New System.Windows.Forms.TextBox
        Me.lblLetters = New System.Windows.Forms.Label
        Me.lblChangeDays = New System.Windows.Forms.Label
        Me.txtPasswordChange = New System.Windows.Forms.TextBox
        Me.lblPasswordChange = New System.Windows.Forms.Label
        Me.lblExpiryDays = New System.Windows.Forms.Label
        Me.txtExpiryInterval = New System.Windows.Forms.TextBox
        Me.lblExpiryInterval = New System.Windows.Forms.Label
        Me.chkAlphaNumeric = New System.Windows.Forms.CheckBox
        Me.chkUniquePassword = New System.Windows.Forms.CheckBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMinLength
        '
        Me.lblMinLength.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblMinLength.Location = New System.Drawing.Point(168, 16)
        Me.lblMinLength.Name = "lblMinLength"
        Me.lblMinLength.Size = New System.Drawing.Size(160, 20)
        Me.lblMinLength.TabIndex = 0
        Me.lblMinLength.Text = "الحد الادنى لطول كلمة الدخول"
        '
        'txtMinLength
        '
        Me.txtMinLength.Location = New System.Drawing.Point(81, 16)
        Me.txtMinLength.Name = "txtMinLength"
        Me.txtMinLength.Size = New System.Drawing.Size(64, 20)
        Me.txtMinLength.TabIndex = 1
        Me.txtMinLength.Text = ""
        '
        'lblLetters
        '
        Me.lblLetters.Location = New System.Drawing.Point(5, 16)
        Me.lblLetters.Name = "lblLetters"
        Me.lblLetters.Size = New System.Drawing.Size(64, 20)
        Me.lblLetters.TabIndex = 2
        Me.lblLetters.Text = "حرف"
        '
        'lblChangeDays
        '
        Me.lblChangeDays.Location = New System.Drawing.Point(9, 44)
        Me.lblChangeDays.Name = "lblChangeDays"
        Me.lblChangeDays.Size = New System.Drawing.Size(60, 20)
        Me.lblChangeDays.TabIndex = 5
        Me.lblChangeDays.Text = "يوم"
        '
        'txtPasswordChange
        '
        Me.txtPasswordChange.Location = New System.Drawing.Point(81, 44)
        Me.txtPasswordChange.Name = "txtPasswordChange"
        Me.txtPasswordChange.Size = New System.Drawing.Size(64, 20)
        Me.txtPasswordChange.TabIndex = 4
        Me.txtPasswordChange.Text = ""
        '
        'lblPasswordChange
        '
        Me.lblPasswordChange.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPasswordChange.Location = New System.Drawing.Point(168, 44)
        Me.lblPasswordChange.Name = "lblPasswordChange"
        Me.lblPasswordChange.Size = New System.Drawing.Size(160, 20)
        Me.lblPasswordChange.TabIndex = 3
        Me.lblPasswordChange.Text = "فترة تغيير كلمة الدخول"
        '
        'lblExpiryDays
        '
        Me.lblExpiryDays.Location = New System.Drawing.Point(9, 72)
        Me.lblExpiryDays.Name = "lblExpiryDays"
        Me.lblExpiryDays.Size = New System.Drawing.Size(60, 20)
        Me.lblExpiryDays.TabIndex = 8
        Me.lblExpiryDays.Text = "يوم"
        '
        'txtExpiryInterval
        '
        Me.txtExpiryInterval.Location = New System.Drawing.Point(81, 72)
        Me.txtExpiryInterval.Name = "txtExpiryInterval"
        Me.txtExpiryInterval.Size = New System.Drawing.Size(64, 20)
        Me.txtExpiryInterval.TabIndex = 7
        Me.txtExpiryInterval.Text = ""
        '
        'lblExpiryInterval
        '
        Me.lblExpiryInterval.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblExpiryInterval.Location = New System.Drawing.Point(152, 72)
        Me.lblExpiryInterval.Name = "lblExpiryInterval"
        Me.lblExpiryInterval.Size = New System.Drawing.Size(176, 20)
        Me.lblExpiryInterval.TabIndex = 6
        Me.lblExpiryInterval.Text = "فترة تحذير انتهاء صلاحية كلمة الدخول"
        '
        'chkAlphaNumeric
        '
        Me.chkAlphaNumeric.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkAlphaNumeric.Location = New System.Drawing.Point(32, 104)
        Me.chkAlphaNumeric.Name = "chkAlphaNumeric"
        Me.chkAlphaNumeric.Size = New System.Drawing.Size(296, 16)
        Me.chkAlphaNumeric.TabIndex = 9
        Me.chkAlphaNumeric.Text = "كلمة الدخول يجب ان تحتوي على ارقام واحرف"
        '
        'chkUniquePassword
        '
        Me.chkUniquePassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkUniquePassword.Location = New System.Drawing.Point(32, 128)
        Me.chkUniquePassword.Name = "chkUniquePassword"
        Me.chkUniquePassword.Size = New System.Drawing.Size(296, 16)
        Me.chkUniquePassword.TabIndex = 10
        Me.chkUniquePassword.Text = "عدم السماح بتكرار كلمة الدخول"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(189, 168)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 24)
        Me.btnSave.TabIndex = 11
        Me.btnSave.Text = "حفظ"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(69, 168)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "إلغاء"
        '
        'frmSettings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(338, 208)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkUniquePassword)
        Me.Controls.Add(Me.chkAlphaNumeric)
        Me.Controls.Add(Me.lblExpiryDays)
        Me.Controls.Add(Me.txtExpiryInterval)
        Me.Controls.Add(Me.lblExpiryInterval)
        Me.Controls.Add(Me.lblChangeDays)
        Me.Controls.Add(Me.txtPasswordChange)
        Me.Controls.Add(Me.lblPasswordChange)
        Me.Controls.Add(Me.lblLetters)
        Me.Controls.Add(Me.txtMinLength)
        Me.Controls.Add(Me.lblMinLength)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSettings"
        Me.ResumeLayout(False)

    End Sub

End Class
