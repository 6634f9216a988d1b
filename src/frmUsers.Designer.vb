Partial Class frmUsers
    Inherits Common.frmDataEntry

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

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim AppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader()
        Me.lblBankCode = New System.Windows.Forms.Label
        Me.txtUserNameAr = New System.Windows.Forms.TextBox
        Me.dsUsers = New SecurityLibrary.ds
        Me.txtUserNamEn = New System.Windows.Forms.TextBox
        Me.txtUserId = New System.Windows.Forms.TextBox
        Me.lblBankNameAr = New System.Windows.Forms.Label
        Me.lblBankNamEn = New System.Windows.Forms.Label
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.daUsers = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand
        Me.lblUserLevel = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblWordNumber = New System.Windows.Forms.Label
        Me.dtExpiry = New System.Windows.Forms.DateTimePicker
        Me.btnResetPassword = New System.Windows.Forms.Button
        Me.lblBranch = New System.Windows.Forms.Label
        Me.cmbBranch = New System.Windows.Forms.ComboBox
        Me.dsLookup = New SecurityLibrary.dsLookup
        Me.daBranches = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand3 = New System.Data.SqlClient.SqlCommand
        Me.btnActive = New System.Windows.Forms.Button
        CType(Me.dsUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBankCode
        '
        Me.lblBankCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBankCode.Location = New System.Drawing.Point(303, 60)
        Me.lblBankCode.Name = "lblBankCode"
        Me.lblBankCode.Size = New System.Drawing.Size(77, 16)
        Me.lblBankCode.TabIndex = 2
        Me.lblBankCode.Text = "اسم المستخدم"
        '
        'txtUserNameAr
        '
        Me.txtUserNameAr.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.fullNameAr"))
        Me.txtUserNameAr.Location = New System.Drawing.Point(11, 10)
        Me.txtUserNameAr.Name = "txtUserNameAr"
        Me.txtUserNameAr.Size = New System.Drawing.Size(289, 20)
        Me.txtUserNameAr.TabIndex = 0
        Me.txtUserNameAr.Tag = "ادخل الاسم بالعربية"
        Me.txtUserNameAr.Text = ""
        '
        'dsUsers
        '
        Me.dsUsers.DataSetName = "ds"
        Me.dsUsers.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'txtUserNamEn
        '
        Me.txtUserNamEn.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.fullNameEn"))
        Me.txtUserNamEn.Location = New System.Drawing.Point(11, 34)
        Me.txtUserNamEn.Name = "txtUserNamEn"
        Me.txtUserNamEn.Size = New System.Drawing.Size(289, 20)
        Me.txtUserNamEn.TabIndex = 1
        Me.txtUserNamEn.Tag = "ادخل الاسم بالانجليزية"
        Me.txtUserNamEn.Text = ""
        '
        'txtUserId
        '
        Me.txtUserId.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.userId"))
        Me.txtUserId.Location = New System.Drawing.Point(132, 58)
        Me.txtUserId.Name = "txtUserId"
        Me.txtUserId.Size = New System.Drawing.Size(168, 20)
        Me.txtUserId.TabIndex = 2
        Me.txtUserId.Tag = "ادخل اسم المستخدم"
        Me.txtUserId.Text = ""
        '
        'lblBankNameAr
        '
        Me.lblBankNameAr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBankNameAr.Location = New System.Drawing.Point(300, 11)
        Me.lblBankNameAr.Name = "lblBankNameAr"
        Me.lblBankNameAr.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblBankNameAr.Size = New System.Drawing.Size(80, 18)
        Me.lblBankNameAr.TabIndex = 0
        Me.lblBankNameAr.Text = "الاسم الكامل (Ar) "
        '
        'lblBankNamEn
        '
        Me.lblBankNamEn.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBankNamEn.Location = New System.Drawing.Point(300, 36)
        Me.lblBankNamEn.Name = "lblBankNamEn"
        Me.lblBankNamEn.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblBankNamEn.Size = New System.Drawing.Size(80, 17)
        Me.lblBankNamEn.TabIndex = 1
        Me.lblBankNamEn.Text = "الاسم الكامل (En)"
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "[cmnBanks_Delete]"
        Me.SqlDeleteCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand1.Connection = Me.cnPririnor
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Bank", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Bank", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_BankNameAr", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BankNameAr", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_BankNameEng", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BankNameEng", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Bankcode", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Bankcode", System.Data.DataRowVersion.Original, Nothing))
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(AppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "[cmnBanks_Insert]"
        Me.SqlInsertCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand1.Connection = Me.cnPririnor
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BankNameAr", System.Data.SqlDbType.NVarChar, 50, "BankNameAr"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BankNameEng", System.Data.SqlDbType.NVarChar, 50, "BankNameEng"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Bankcode", System.Data.SqlDbType.NVarChar, 50, "Bankcode"))
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "[cmnBanks_select]"
        Me.SqlSelectCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand1.Connection = Me.cnPririnor
        Me.SqlSelectCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlSelectCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ID", System.Data.SqlDbType.Int, 4))
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "[cmnBanks_Update]"
        Me.SqlUpdateCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand1.Connection = Me.cnPririnor
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BankNameAr", System.Data.SqlDbType.NVarChar, 50, "BankNameAr"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@BankNameEng", System.Data.SqlDbType.NVarChar, 50, "BankNameEng"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Bankcode", System.Data.SqlDbType.NVarChar, 50, "Bankcode"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Bank", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Bank", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_BankNameAr", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BankNameAr", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_BankNameEng", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "BankNameEng", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Bankcode", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Bankcode", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Bank", System.Data.SqlDbType.Int, 4, "Bank"))
        '
        'daUsers
        '
        Me.daUsers.DeleteCommand = Me.SqlDeleteCommand2
        Me.daUsers.InsertCommand = Me.SqlInsertCommand2
        Me.daUsers.SelectCommand = Me.SqlSelectCommand2
        Me.daUsers.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnUsers_Select", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("id", "id"), New System.Data.Common.DataColumnMapping("fullNameAr", "fullNameAr"), New System.Data.Common.DataColumnMapping("fullNameEn", "fullNameEn"), New System.Data.Common.DataColumnMapping("userId", "userId"), New System.Data.Common.DataColumnMapping("password", "password"), New System.Data.Common.DataColumnMapping("passwordExpiryDate", "passwordExpiryDate"), New System.Data.Common.DataColumnMapping("userLevel", "userLevel"), New System.Data.Common.DataColumnMapping("wordNumber", "wordNumber"), New System.Data.Common.DataColumnMapping("Branch", "Branch")})})
        Me.daUsers.UpdateCommand = Me.SqlUpdateCommand2
        '
        'SqlDeleteCommand2
        '
        Me.SqlDeleteCommand2.CommandText = "[cmnUsers_Delete]"
        Me.SqlDeleteCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand2.Connection = Me.cnPririnor
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_id", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "id", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Branch", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Branch", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fullNameAr", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fullNameAr", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fullNameEn", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fullNameEn", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_password", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "password", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_passwordExpiryDate", System.Data.SqlDbType.DateTime, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "passwordExpiryDate", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_userId", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "userId", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_userLevel", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "userLevel", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_wordNumber", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "wordNumber", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlInsertCommand2
        '
        Me.SqlInsertCommand2.CommandText = "[cmnUsers_Insert]"
        Me.SqlInsertCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand2.Connection = Me.cnPririnor
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fullNameAr", System.Data.SqlDbType.NVarChar, 50, "fullNameAr"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fullNameEn", System.Data.SqlDbType.NVarChar, 50, "fullNameEn"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@userId", System.Data.SqlDbType.NVarChar, 50, "userId"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@password", System.Data.SqlDbType.NVarChar, 50, "password"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@passwordExpiryDate", System.Data.SqlDbType.DateTime, 8, "passwordExpiryDate"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@userLevel", System.Data.SqlDbType.Int, 4, "userLevel"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@wordNumber", System.Data.SqlDbType.Int, 4, "wordNumber"))
        Me.SqlInsertCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Branch", System.Data.SqlDbType.Int, 4, "Branch"))
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "[cmnUsers_Select]"
        Me.SqlSelectCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand2.Connection = Me.cnPririnor
        Me.SqlSelectCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlSelectCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ID", System.Data.SqlDbType.Int, 4))
        '
        'SqlUpdateCommand2
        '
        Me.SqlUpdateCommand2.CommandText = "[cmnUsers_Update]"
        Me.SqlUpdateCommand2.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand2.Connection = Me.cnPririnor
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fullNameAr", System.Data.SqlDbType.NVarChar, 50, "fullNameAr"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@fullNameEn", System.Data.SqlDbType.NVarChar, 50, "fullNameEn"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@userId", System.Data.SqlDbType.NVarChar, 50, "userId"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@password", System.Data.SqlDbType.NVarChar, 50, "password"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@passwordExpiryDate", System.Data.SqlDbType.DateTime, 8, "passwordExpiryDate"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@userLevel", System.Data.SqlDbType.Int, 4, "userLevel"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@wordNumber", System.Data.SqlDbType.Int, 4, "wordNumber"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Branch", System.Data.SqlDbType.Int, 4, "Branch"))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_id", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "id", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Branch", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Branch", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fullNameAr", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fullNameAr", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_fullNameEn", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "fullNameEn", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_password", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "password", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_passwordExpiryDate", System.Data.SqlDbType.DateTime, 8, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "passwordExpiryDate", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_userId", System.Data.SqlDbType.NVarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "userId", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_userLevel", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "userLevel", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_wordNumber", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "wordNumber", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand2.Parameters.Add(New System.Data.SqlClient.SqlParameter("@id", System.Data.SqlDbType.Int, 4, "id"))
        '
        'lblUserLevel
        '
        Me.lblUserLevel.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.userLevel"))
        Me.lblUserLevel.Location = New System.Drawing.Point(48, 184)
        Me.lblUserLevel.Name = "lblUserLevel"
        Me.lblUserLevel.Size = New System.Drawing.Size(77, 16)
        Me.lblUserLevel.TabIndex = 3
        Me.lblUserLevel.Text = "0"
        '
        'lblPassword
        '
        Me.lblPassword.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.password"))
        Me.lblPassword.Location = New System.Drawing.Point(48, 160)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(77, 16)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "0"
        '
        'lblWordNumber
        '
        Me.lblWordNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.wordNumber"))
        Me.lblWordNumber.Location = New System.Drawing.Point(48, 208)
        Me.lblWordNumber.Name = "lblWordNumber"
        Me.lblWordNumber.Size = New System.Drawing.Size(77, 16)
        Me.lblWordNumber.TabIndex = 5
        Me.lblWordNumber.Text = "0"
        '
        'dtExpiry
        '
        Me.dtExpiry.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtExpiry.CustomFormat = ""
        Me.dtExpiry.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsUsers, "cmnUsers_Select.passwordExpiryDate"))
        Me.dtExpiry.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtExpiry.Location = New System.Drawing.Point(184, 200)
        Me.dtExpiry.Name = "dtExpiry"
        Me.dtExpiry.Size = New System.Drawing.Size(98, 20)
        Me.dtExpiry.TabIndex = 6
        '
        'btnResetPassword
        '
        Me.btnResetPassword.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnResetPassword.Location = New System.Drawing.Point(11, 83)
        Me.btnResetPassword.Name = "btnResetPassword"
        Me.btnResetPassword.Size = New System.Drawing.Size(117, 20)
        Me.btnResetPassword.TabIndex = 7
        Me.btnResetPassword.Text = "تغيير كلمة المرور"
        '
        'lblBranch
        '
        Me.lblBranch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblBranch.Location = New System.Drawing.Point(303, 88)
        Me.lblBranch.Name = "lblBranch"
        Me.lblBranch.Size = New System.Drawing.Size(77, 16)
        Me.lblBranch.TabIndex = 8
        Me.lblBranch.Text = "الفرع"
        '
        'cmbBranch
        '
        Me.cmbBranch.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dsUsers, "cmnUsers_Select.Branch"))
        Me.cmbBranch.DataSource = Me.dsLookup
        Me.cmbBranch.DisplayMember = "cmnCompanyBranches.BranchNameAr"
        Me.cmbBranch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBranch.Location = New System.Drawing.Point(132, 83)
        Me.cmbBranch.Name = "cmbBranch"
        Me.cmbBranch.Size = New System.Drawing.Size(168, 21)
        Me.cmbBranch.TabIndex = 9
        Me.cmbBranch.Tag = "اختر الفرع"
        Me.cmbBranch.ValueMember = "cmnCompanyBranches.ID"
        '
        'dsLookup
        '
        Me.dsLookup.DataSetName = "dsLookup"
        Me.dsLookup.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'daBranches
        '
        Me.daBranches.SelectCommand = Me.SqlSelectCommand3
        Me.daBranches.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnCompanyBranches", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("BranchNameAr", "BranchNameAr"), New System.Data.Common.DataColumnMapping("BranchNameEn", "BranchNameEn")})})
        '
        'SqlSelectCommand3
        '
        Me.SqlSelectCommand3.CommandText = "SELECT ID, BranchNameAr, BranchNameEn FROM cmnCompanyBranches"
        Me.SqlSelectCommand3.Connection = Me.cnPririnor
        '
        'btnActive
        '
        Me.btnActive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnActive.Location = New System.Drawing.Point(11, 58)
        Me.btnActive.Name = "btnActive"
        Me.btnActive.Size = New System.Drawing.Size(117, 20)
        Me.btnActive.TabIndex = 10
        Me.btnActive.Text = "حالة المستخدمين"
        '
        'frmUsers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(385, 112)
        Me.Controls.Add(Me.btnActive)
        Me.Controls.Add(Me.cmbBranch)
        Me.Controls.Add(Me.lblBranch)
        Me.Controls.Add(Me.btnResetPassword)
        Me.Controls.Add(Me.dtExpiry)
        Me.Controls.Add(Me.lblWordNumber)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserLevel)
        Me.Controls.Add(Me.txtUserId)
        Me.Controls.Add(Me.txtUserNamEn)
        Me.Controls.Add(Me.txtUserNameAr)
        Me.Controls.Add(Me.lblBankCode)
        Me.Controls.Add(Me.lblBankNamEn)
        Me.Controls.Add(Me.lblBankNameAr)
        Me.Name = "frmUsers"
        Me.Text = "البنوك"
        Me.Controls.SetChildIndex(Me.lblBankNameAr, 0)
        Me.Controls.SetChildIndex(Me.lblBankNamEn, 0)
        Me.Controls.SetChildIndex(Me.lblBankCode, 0)
        Me.Controls.SetChildIndex(Me.txtUserNameAr, 0)
        Me.Controls.SetChildIndex(Me.txtUserNamEn, 0)
        Me.Controls.SetChildIndex(Me.txtUserId, 0)
        Me.Controls.SetChildIndex(Me.lblUserLevel, 0)
        Me.Controls.SetChildIndex(Me.lblPassword, 0)
        Me.Controls.SetChildIndex(Me.lblWordNumber, 0)
        Me.Controls.SetChildIndex(Me.dtExpiry, 0)
        Me.Controls.SetChildIndex(Me.btnResetPassword, 0)
        Me.Controls.SetChildIndex(Me.lblBranch, 0)
        Me.Controls.SetChildIndex(Me.cmbBranch, 0)
        Me.Controls.SetChildIndex(Me.btnActive, 0)
        CType(Me.dsUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBankCode As System.Windows.Forms.Label
    Friend WithEvents lblBankNameAr As System.Windows.Forms.Label
    Friend WithEvents lblBankNamEn As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents daUsers As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents dsUsers As ds
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblWordNumber As System.Windows.Forms.Label
    Friend WithEvents lblUserLevel As System.Windows.Forms.Label
    Friend WithEvents dtExpiry As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtUserNameAr As System.Windows.Forms.TextBox
    Friend WithEvents txtUserNamEn As System.Windows.Forms.TextBox
    Friend WithEvents txtUserId As System.Windows.Forms.TextBox
    Friend WithEvents btnResetPassword As System.Windows.Forms.Button
    Friend WithEvents lblBranch As System.Windows.Forms.Label
    Friend WithEvents cmbBranch As System.Windows.Forms.ComboBox
    Friend WithEvents daBranches As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsLookup As SecurityLibrary.dsLookup
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents btnActive As System.Windows.Forms.Button

End Class
