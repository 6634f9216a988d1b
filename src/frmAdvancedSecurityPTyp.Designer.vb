Partial Class frmAdvancedSecurityPTyp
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

    Friend WithEvents cmbUsers As System.Windows.Forms.ComboBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents daUsers As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents cnPririnor As System.Data.SqlClient.SqlConnection
    Friend WithEvents dsLookup As SecurityLibrary.dsLookup
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents daTypes As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents daValues As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand3 As System.Data.SqlClient.SqlCommand
    Friend WithEvents cn As System.Data.SqlClient.SqlConnection
    Friend WithEvents daAdvancedSecurity As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand4 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents dsAdvancedSecurity As SecurityLibrary.ds
    Friend WithEvents cmbValue As System.Windows.Forms.ComboBox
    Friend WithEvents lblValue As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim reader As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Me.cmbUsers = New System.Windows.Forms.ComboBox
        Me.dsAdvancedSecurity = New SecurityLibrary.ds
        Me.dsLookup = New SecurityLibrary.dsLookup
        Me.lblUser = New System.Windows.Forms.Label
        Me.daUsers = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cn = New System.Data.SqlClient.SqlConnection
        Me.cnPririnor = New System.Data.SqlClient.SqlConnection
        Me.lblType = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.daTypes = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand
        Me.daValues = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlSelectCommand3 = New System.Data.SqlClient.SqlCommand
        Me.daAdvancedSecurity = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand4 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.cmbValue = New System.Windows.Forms.ComboBox
        Me.lblValue = New System.Windows.Forms.Label
        CType(Me.dsAdvancedSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbUsers
        '
        Me.cmbUsers.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dsAdvancedSecurity, "cmnAdvancedSecurity_Select.User"))
        Me.cmbUsers.DataSource = Me.dsLookup
        Me.cmbUsers.DisplayMember = "cmnUsers_L.fullNameAr"
        Me.cmbUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUsers.Location = New System.Drawing.Point(200, 8)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Size = New System.Drawing.Size(160, 21)
        Me.cmbUsers.TabIndex = 3
        Me.cmbUsers.Tag = "اختر المستخدم"
        Me.cmbUsers.ValueMember = "cmnUsers_L.id"
        '
        'dsAdvancedSecurity
        '
        Me.dsAdvancedSecurity.DataSetName = "ds"
        Me.dsAdvancedSecurity.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'dsLookup
        '
        Me.dsLookup.DataSetName = "dsLookup"
        Me.dsLookup.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'lblUser
        '
        Me.lblUser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblUser.Location = New System.Drawing.Point(360, 8)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(72, 16)
        Me.lblUser.TabIndex = 2
        Me.lblUser.Text = "اسم المستخدم"
        '
        'daUsers
        '
        Me.daUsers.SelectCommand = Me.SqlSelectCommand1
        Me.daUsers.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnUsers", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("id", "id"), New System.Data.Common.DataColumnMapping("fullNameAr", "fullNameAr"), New System.Data.Common.DataColumnMapping("fullNameEn", "fullNameEn"), New System.Data.Common.DataColumnMapping("userId", "userId")})})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT id, fullNameAr, fullNameEn, userId FROM cmnUsers"
        Me.SqlSelectCommand1.Connection = Me.cn
        '
        'cn
        '
        Me.cn.ConnectionString = CType(reader.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'cnPririnor
        '
        Me.cnPririnor.ConnectionString = CType(reader.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        '
        'lblType
        '
        Me.lblType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblType.Location = New System.Drawing.Point(360, 37)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(72, 16)
        Me.lblType.TabIndex = 4
        Me.lblType.Text = "التصنيف"
        '
        'cmbType
        '
        Me.cmbType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dsAdvancedSecurity, "cmnAdvancedSecurity_Select.Type"))
        Me.cmbType.DataSource = Me.dsLookup
        Me.cmbType.DisplayMember = "cmnAdvancedSecurityTypes.NameAr"
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.Location = New System.Drawing.Point(200, 37)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(160, 21)
        Me.cmbType.TabIndex = 5
        Me.cmbType.Tag = "اختر التصنيف"
        Me.cmbType.ValueMember = "cmnAdvancedSecurityTypes.ID"
        '
        'daTypes
        '
        Me.daTypes.SelectCommand = Me.SqlSelectCommand2
        Me.daTypes.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnAdvancedSecurityTypes", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("NameAr", "NameAr"), New System.Data.Common.DataColumnMapping("NameEn", "NameEn")})})
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT ID, NameAr, NameEn FROM cmnAdvancedSecurityTypes"
        Me.SqlSelectCommand2.Connection = Me.cn
        '
        'daValues
        '
        Me.daValues.SelectCommand = Me.SqlSelectCommand3
        Me.daValues.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Table", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("Node", "Node"), New System.Data.Common.DataColumnMapping("Description", "Description")})})
        '
        'SqlSelectCommand3
        '
        Me.SqlSelectCommand3.CommandText = "SELECT PorfolioType AS Node, DescriptionAr AS Description FROM prtPortfolioTypes"
        Me.SqlSelectCommand3.Connection = Me.cn
        '
        'daAdvancedSecurity
        '
        Me.daAdvancedSecurity.DeleteCommand = Me.SqlDeleteCommand1
        Me.daAdvancedSecurity.InsertCommand = Me.SqlInsertCommand1
        Me.daAdvancedSecurity.SelectCommand = Me.SqlSelectCommand4
        Me.daAdvancedSecurity.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "cmnAdvancedSecurity_Select", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ID", "ID"), New System.Data.Common.DataColumnMapping("User", "User"), New System.Data.Common.DataColumnMapping("Type", "Type"), New System.Data.Common.DataColumnMapping("Value", "Value")})})
        Me.daAdvancedSecurity.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "[cmnAdvancedSecurity_Delete]"
        Me.SqlDeleteCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlDeleteCommand1.Connection = Me.cnPririnor
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ID", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Type", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Type", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_User", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "User", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Value", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Value", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "[cmnAdvancedSecurity_Insert]"
        Me.SqlInsertCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlInsertCommand1.Connection = Me.cnPririnor
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Param1", System.Data.SqlDbType.Int, 4, "User"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Type", System.Data.SqlDbType.Int, 4, "Type"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Value", System.Data.SqlDbType.Int, 4, "Value"))
        '
        'SqlSelectCommand4
        '
        Me.SqlSelectCommand4.CommandText = "[cmnAdvancedSecurity_Select]"
        Me.SqlSelectCommand4.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlSelectCommand4.Connection = Me.cnPririnor
        Me.SqlSelectCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlSelectCommand4.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ID", System.Data.SqlDbType.Int, 4))
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "[cmnAdvancedSecurity_Update]"
        Me.SqlUpdateCommand1.CommandType = System.Data.CommandType.StoredProcedure
        Me.SqlUpdateCommand1.Connection = Me.cnPririnor
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@RETURN_VALUE", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Param2", System.Data.SqlDbType.Int, 4, "User"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Type", System.Data.SqlDbType.Int, 4, "Type"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Value", System.Data.SqlDbType.Int, 4, "Value"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ID", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Type", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Type", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_User", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "User", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Value", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Value", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ID", System.Data.SqlDbType.Int, 4, "ID"))
        '
        'cmbValue
        '
        Me.cmbValue.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dsAdvancedSecurity, "cmnAdvancedSecurity_Select.Value"))
        Me.cmbValue.DataSource = Me.dsLookup
        Me.cmbValue.DisplayMember = "cmnAdvancedSecurityValues.Description"
        Me.cmbValue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValue.Location = New System.Drawing.Point(24, 64)
        Me.cmbValue.Name = "cmbValue"
        Me.cmbValue.Size = New System.Drawing.Size(336, 21)
        Me.cmbValue.TabIndex = 9
        Me.cmbValue.Tag = "اختر النوع"
        Me.cmbValue.ValueMember = "cmnAdvancedSecurityValues.Node"
        '
        'lblValue
        '
        Me.lblValue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblValue.Location = New System.Drawing.Point(360, 64)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(72, 16)
        Me.lblValue.TabIndex = 8
        Me.lblValue.Text = "النوع"
        '
        'frmAdvancedSecurityPTyp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(434, 96)
        Me.Controls.Add(Me.cmbValue)
        Me.Controls.Add(Me.lblValue)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.cmbUsers)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.lblUser)
        Me.Name = "frmAdvancedSecurityPTyp"
        Me.Text = "frmAdvancedSecurityPTyp"
        Me.Controls.SetChildIndex(Me.lblUser, 0)
        Me.Controls.SetChildIndex(Me.lblType, 0)
        Me.Controls.SetChildIndex(Me.cmbUsers, 0)
        Me.Controls.SetChildIndex(Me.cmbType, 0)
        Me.Controls.SetChildIndex(Me.lblValue, 0)
        Me.Controls.SetChildIndex(Me.cmbValue, 0)
        CType(Me.dsAdvancedSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
