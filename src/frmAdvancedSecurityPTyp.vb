''' <summary>
''' A Windows form for advanced-security records of type 3, which the browse query joins to users
''' and portfolio types. On load it appends the configured data-source password to both connections,
''' fills the user, type and value lookups, then assigns the adapter, dataset, connection, table
''' names and four navigation stored procedures before calling MoveFirst. The browse handler queries
''' over the same cnPririnor connection and passes the chosen row's ID to Find.
''' </summary>
Public Class frmAdvancedSecurityPTyp

    Private clsCom As New Common.clsCommon

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmAdvancedSecurityPTyp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The password is appended before any Fill or navigation call, since every later query
            ' opens one of these two connections.
            cnPririnor.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
            cn.ConnectionString &= ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword

            ' Lookups and clsCom use cn, while record navigation and browsing use cnPririnor.
            clsCom.Connection = cn

            ' Limits the type lookup to ID 3, matching the Type = 3 filter in the browse query.
            daTypes.SelectCommand.CommandText = "SELECT ID, NameAr, NameEn FROM cmnAdvancedSecurityTypes Where ID=3"
            daUsers.Fill(dsLookup, "cmnUsers_L")
            daTypes.Fill(dsLookup)
            daValues.Fill(dsLookup.cmnAdvancedSecurityValues)

            TableName = "cmnAdvancedSecurity_select"
            DataAdapter = daAdvancedSecurity
            DataSet = dsAdvancedSecurity
            Connection = cnPririnor
            MoveFirstProcedure = "cmnAdvancedSecurity_MoveFirst_Ptyp"
            MovePreviousProcedure = "cmnAdvancedSecurity_MovePrevious_Ptyp"
            MoveNextProcedure = "cmnAdvancedSecurity_MoveNext_Ptyp"
            MoveLastProcedure = "cmnAdvancedSecurity_MoveLast_Ptyp"
            DataSourceTableName = "cmnAdvancedSecurity"
            IdFieldName = "id"
            ' Called last, after every navigation setting above has been assigned.
            MoveFirst()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
    End Sub

    Private Sub frmAdvancedSecurityPTyp_PrintRecord() Handles Me.PrintRecord
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurityPTyp_Browser() Handles Me.Browser
        Try
            Dim ItemsArray() As Common.clsBrowserItems
            Dim Item As New Common.clsBrowserItems
            Dim br As New Common.frmBrowser
            ' The 0 width hides the ID column; the three captioned columns get 60, 250 and 250.
            Dim DataColumnWidths() As Integer = {0, 60, 250, 250}
            Dim ComboItem As String = ""
            Dim dr As DataRow

            Item.BrowserDataSource = "SELECT cmnAdvancedSecurity.ID, cmnUsers.userId as [المستخدم], cmnUsers.fullNameAr as [اسم المستخدم], prtPortfolioTypes.DescriptionAr as [نوع المحفظة] "
            ' Inner joins drop any record whose Value or User has no matching row.
            Item.BrowserDataSource += "FROM cmnAdvancedSecurity INNER JOIN prtPortfolioTypes ON cmnAdvancedSecurity.[Value] = prtPortfolioTypes.PorfolioType INNER JOIN "
            Item.BrowserDataSource += "cmnUsers ON cmnAdvancedSecurity.[User] = cmnUsers.id WHERE cmnAdvancedSecurity.Type = 3"

            Item.BrowserColumnsWidth = DataColumnWidths
            Item.ComboItem = ComboItem
            ReDim ItemsArray(0)
            ItemsArray(0) = Item

            br.Connection = cnPririnor
            br.BrowserItems = ItemsArray

            dr = br.Browse()
            If Not dr Is Nothing Then
                ' Column 0 is cmnAdvancedSecurity.ID; a Nothing result leaves the current record
                ' unchanged.
                Find(CInt(dr.Item(0)))
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
