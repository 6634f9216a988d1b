' Drives a data-entry screen for advanced security records that link a user and a security type to
' a portfolio, limited to type IDs 4 and 2. Load gives the base form its adapter, data set,
' connection, table names and move procedures, then shows the first record. After that the base
' form raises Browser, BeforeSave, NewRecord and PositionChanged, which this class handles. The
' portfolio name label also serves as the validity flag: the Leave lookup, the Ctrl+F picker and
' position changes fill it, new records clear it, and saving is refused while it is empty.
Imports Common.clsCommon
Partial Public Class frmAdvancedSecurityPA
#Region "Declarations"
    ''' <summary>
    ''' Both helpers are given the cn connection in Load, so portfolio lookups depend on Load having
    ''' run first.
    ''' </summary>
    Dim clsCom As New Common.clsCommon
    Dim clsP As New Common.clsPortfolios

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmAdvancedSecurityPA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Setting The Connections Password
            cnManaf.ConnectionString &= ";password=" & SystemSettings.DataSourcePassword
            ' Both connection strings get the password appended before any fill or lookup, since
            ' the adapters and helpers below open these connections.
            cn.ConnectionString &= ";password=" & SystemSettings.DataSourcePassword
            clsCom.Connection = cn
            clsP.Connection = cn
            'Setting The Command Text
            daTypes.SelectCommand.CommandText = "SELECT ID, NameAr, NameEn FROM cmnAdvancedSecurityTypes Where ID=4 OR ID=2"
            'Filling the users datatable
            daUsers.Fill(dsLookup, "cmnUsers_L")
            'Filling the Types
            daTypes.Fill(dsLookup)
            'Setting The Table Name
            Me.TableName = "cmnAdvancedSecurity_select"
            'Seting The DataAdapter
            Me.DataAdapter = daAdvancedSecurity
            'Setting The DatatSet
            Me.DataSet = dsAdvancedSecurity
            'Setting the Connection
            Me.Connection = cnManaf
            'Setting The ProcedureName
            Me.MoveFirstProcedure = "cmnAdvancedSecurity_MoveFirst_Cust"
            ' These procedures handle first, previous, next and last navigation. Together with the
            ' table, key and adapter settings, they must be set before MoveFirst runs at the end
            ' of Load.
            Me.MovePreviousProcedure = "cmnAdvancedSecurity_MovePrevious_Cust"
            Me.MoveNextProcedure = "cmnAdvancedSecurity_MoveNext_Cust"
            Me.MoveLastProcedure = "cmnAdvancedSecurity_MoveLast_Cust"
            'Setting The DataSourceTableName
            Me.DataSourceTableName = "cmnAdvancedSecurity"
            'Setting Key
            Me.IdFieldName = "id"
            'Moving To First Record 
            MoveFirst()
        Catch Ex As Exception
            ' A setup failure is only shown as a message, and the form stays open with whatever
            ' was set before the error.
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    Private Sub frmAdvancedSecurityPA_PrintRecord() Handles Me.PrintRecord
        Try
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared browser over security records of types 4 and 2, labelled with customer,
    ''' user and type names, and moves the form to the chosen record.
    ''' </summary>
    Private Sub frmAdvancedSecurityPA_Browser() Handles Me.Browser
        Try
            Dim arrID() As Common.clsBrowserItems
            Dim BrowserItems As New Common.clsBrowserItems

            Dim BrowserColumnsWidth() As Integer
            Dim strItem As String
            Dim RowFounded As System.Data.DataRow

            Dim frmBrowse As New Common.frmBrowser


            'Setting the widths 
            BrowserColumnsWidth = New Integer() {0, 60, 250, 100, 250}
            'Setting the default text in the searcher combo
            strItem = ""
            ' The inner joins drop any row whose Value, User or Type finds no match in customers,
            ' users or types, so such records are not listed here.
            BrowserItems.BrowserDataSource = "SELECT cmnAdvancedSecurity.ID, cmnUsers.userId as [المستخدم], cmnUsers.fullNameAr as [اسم المستخدم],cmnAdvancedSecurityTypes.NameAr as [النوع], brkCustomers.CustomerNameAr as [اسم العميل] "
            BrowserItems.BrowserDataSource += "FROM cmnAdvancedSecurity INNER JOIN brkCustomers ON cmnAdvancedSecurity.[Value] = brkCustomers.AccountNumber INNER JOIN "
            BrowserItems.BrowserDataSource += "cmnUsers ON cmnAdvancedSecurity.[User] = cmnUsers.id INNER JOIN cmnAdvancedSecurityTypes ON cmnAdvancedSecurity.Type = cmnAdvancedSecurityTypes.ID "
            BrowserItems.BrowserDataSource += "WHERE cmnAdvancedSecurity.Type = 4 OR cmnAdvancedSecurity.Type=2"

            'Initializing the feilds
            BrowserItems.BrowserColumnsWidth = BrowserColumnsWidth
            BrowserItems.ComboItem = strItem

            arrID = New Common.clsBrowserItems() {BrowserItems}

            'Initilizing the Browser Feilds
            frmBrowse.Connection = cnManaf
            frmBrowse.BrowserItems = arrID

            'Browsing
            RowFounded = frmBrowse.Browse()

            ' Column 0 is the ID, given width 0 so it stays hidden but can be passed to Find. A
            ' Nothing result leaves the current record in place.
            If Not RowFounded Is Nothing Then
                'Finding the selected record
                Find(RowFounded(0))
            End If


        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The name is looked up once focus moves away, not on every keystroke.
    ''' </summary>
    Private Sub txtPortfolio_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPortfolio.Leave
        Try
            ' Empty or non-numeric input clears the name, and an empty name makes BeforeSave
            ' refuse the record; for example, "12a" leaves the label blank.
            If txtPortfolio.Text <> "" Then
                If IsNumeric(txtPortfolio.Text) Then
                    lblPortfolioName.Text = ""
                    ' The label is cleared first, so an exception in GetPortfolioName leaves it
                    ' empty rather than showing the previous portfolio's name.
                    lblPortfolioName.Text = clsP.GetPortfolioName(txtPortfolio.Text, Nothing, False)
                Else
                    lblPortfolioName.Text = ""
                End If
            Else
                lblPortfolioName.Text = ""
            End If
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    Private Sub txtPortfolio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPortfolio.KeyDown
        ' Ctrl+F opens a portfolio picker. Picking a row fills both the number and its name
        ' directly, so the record becomes savable without the Leave lookup.
        If e.Control AndAlso e.KeyCode = Keys.F Then
            Dim arrID() As Common.clsBrowserItems
            Dim BrowserItems As New Common.clsBrowserItems
            Dim BrowserColumnsWidth() As Integer
            Dim strItem As String
            Dim RowFounded As System.Data.DataRow
            Dim frmBrowse As New Common.frmBrowser

            BrowserColumnsWidth = New Integer() {60, 200}

            strItem = ""
            ' Only the column captions change with the language. Both queries return the number as
            ' text in column 0 and the name in column 1, matching the widths 60 and 200.
            If SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
                BrowserItems.BrowserDataSource = "SELECT convert(nvarchar,Portfolio) as [Number], PortfolioNameEn As [Portfolio Name] FROM  prtPortfolios"
            Else
                BrowserItems.BrowserDataSource = "SELECT convert(nvarchar,Portfolio) as [رقم المحفظة], PortfolioNameAr As [اسم المحفظة] FROM  prtPortfolios"
            End If

            BrowserItems.BrowserColumnsWidth = BrowserColumnsWidth
            BrowserItems.ComboItem = strItem
            arrID = New Common.clsBrowserItems() {BrowserItems}
            frmBrowse.Connection = cnManaf
            frmBrowse.BrowserItems = arrID

            'Browsing
            RowFounded = frmBrowse.Browse()

            If Not RowFounded Is Nothing Then
                txtPortfolio.Text = RowFounded(0)
                lblPortfolioName.Text = RowFounded(1)
            End If
        End If
    End Sub

    Private Sub frmAdvancedSecurityPA_BeforeSave(ByRef Cancel As Boolean, ByVal Status As Common.frmDataEntry.RecordState, ByRef mode As Common.frmDataEntry.UpdateMode) Handles MyBase.BeforeSave
        Try
            ' Deletes skip the check. For inserts and updates, a blank portfolio name sets Cancel
            ' so the base form does not save, and an error mark appears beside the portfolio box.
            If mode <> UpdateMode.Delete Then

                If lblPortfolioName.Text = "" Then
                    If SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                        errProv.SetError(txtPortfolio, "ادخل رقم المحفظة")
                    Else
                        errProv.SetError(txtPortfolio, "Insert A Portfolio")
                    End If
                    Cancel = True
                Else
                    ' A filled name clears any earlier error mark.
                    errProv.SetError(txtPortfolio, "")
                End If

            End If
        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the name means a new record cannot be saved until a portfolio is looked up or
    ''' picked.
    ''' </summary>
    Private Sub frmAdvancedSecurityPA_NewRecord() Handles Me.NewRecord
        lblPortfolioName.Text = ""
    End Sub

    Private Sub frmAdvancedSecurityPA_PositionChanged(ByVal currentPosition As Integer) Handles Me.PositionChanged
        ' The name is fetched again for each record shown, so the label, and with it the save
        ' check, follows the portfolio number stored on that record.
        lblPortfolioName.Text = clsP.GetPortfolioName(txtPortfolio.Text, Nothing, False)
    End Sub
End Class
