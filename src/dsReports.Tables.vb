Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Partial Public Class dsReports
    Inherits DataSet

    ''' <summary>
    ''' Adds every table, so each typed table property is set before any Fill.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName is the name WriteXml and GetXml use for the root element. It has no effect
        ' on any table's name.
        Me.DataSetName = "dsReports"
        ' The locale is fixed to en-US so that string comparison, sorting and Select filters
        ' behave the same on every machine. A table added below takes this locale unless it sets
        ' its own.
        Me.Locale = New System.Globalization.CultureInfo("en-US")
        ' Each pair assigns the typed field first and then adds that same instance, so the field
        ' and Tables("rptPrtShrTransRep") are one object. The order of Add calls sets each table's
        ' index in Tables, so moving a pair shifts the index of every table after it.
        Me.tablerptPrtShrTransRep = New rptPrtShrTransRepDataTable()
        ' Tables.Add throws if a table with the same name is already in the set, or if the table
        ' already belongs to another DataSet. For that reason each constructor below passes its
        ' own distinct name.
        MyBase.Tables.Add(Me.tablerptPrtShrTransRep)
        ' Tables built by a name-only constructor are registered here with zero columns. Their
        ' schema comes entirely from whatever loads them later.
        Me.tablerptPrtBndTransRep = New rptPrtBndTransRepDataTable()
        MyBase.Tables.Add(Me.tablerptPrtBndTransRep)
        Me.tablerptPrtFundTransRep = New rptPrtFundTransRepDataTable()
        MyBase.Tables.Add(Me.tablerptPrtFundTransRep)
        Me.tablerptSharesPortfolioRep = New rptSharesPortfolioRepDataTable()
        MyBase.Tables.Add(Me.tablerptSharesPortfolioRep)
        Me.tablerptBondsPortfolioSchema = New rptBondsPortfolioSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptBondsPortfolioSchema)
        Me.tablerptBondsPortfolioRep = New rptBondsPortfolioRepDataTable()
        MyBase.Tables.Add(Me.tablerptBondsPortfolioRep)
        Me.tablerptFundsPortfolioSchema = New rptFundsPortfolioSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptFundsPortfolioSchema)
        Me.tablerptFundsPortfolioRep = New rptFundsPortfolioRepDataTable()
        MyBase.Tables.Add(Me.tablerptFundsPortfolioRep)
        Me.tablerptSharesPortfolioSchema = New rptSharesPortfolioSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptSharesPortfolioSchema)
        ' GetAccountingTransaction and GetAccountingTransaction1 (added further down) differ only
        ' by the trailing digit. That suffix is what lets both pass the duplicate-name check in
        ' Tables.Add.
        Me.tableGetAccountingTransaction = New GetAccountingTransactionDataTable()
        MyBase.Tables.Add(Me.tableGetAccountingTransaction)
        Me.tableGetAccountTransaction = New GetAccountTransactionDataTable()
        MyBase.Tables.Add(Me.tableGetAccountTransaction)
        Me.tablerptPortfolioSharesSchema = New rptPortfolioSharesSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptPortfolioSharesSchema)
        Me.tablerptPortfolioFundsSchema = New rptPortfolioFundsSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptPortfolioFundsSchema)
        Me.tablerptPortfolioBondsSchema = New rptPortfolioBondsSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptPortfolioBondsSchema)
        ' The _WithDate tables carry names distinct from their plain counterparts, so
        ' rptSharesPortfolioRep and this table hold separate rows and columns.
        Me.tablerptSharesPortfolioRep_WithDate = New rptSharesPortfolioRep_WithDateDataTable()
        MyBase.Tables.Add(Me.tablerptSharesPortfolioRep_WithDate)
        Me.tablerptShareRep = New rptShareRepDataTable()
        MyBase.Tables.Add(Me.tablerptShareRep)
        Me.tablerptBondRep = New rptBondRepDataTable()
        MyBase.Tables.Add(Me.tablerptBondRep)
        Me.tablerptFundsPortfolioRep_WithDate = New rptFundsPortfolioRep_WithDateDataTable()
        MyBase.Tables.Add(Me.tablerptFundsPortfolioRep_WithDate)
        Me.tablerptFundRep = New rptFundRepDataTable()
        MyBase.Tables.Add(Me.tablerptFundRep)
        Me.tablerptBondsPortfolioRep_WithDate = New rptBondsPortfolioRep_WithDateDataTable()
        MyBase.Tables.Add(Me.tablerptBondsPortfolioRep_WithDate)
        Me.tableGetAccountingTransaction1 = New GetAccountingTransaction1DataTable()
        MyBase.Tables.Add(Me.tableGetAccountingTransaction1)
        Me.tableStatementOfAccounts = New StatementOfAccountsDataTable()
        MyBase.Tables.Add(Me.tableStatementOfAccounts)
        Me.tableGetChartsOfAccounts = New GetChartsOfAccountsDataTable()
        MyBase.Tables.Add(Me.tableGetChartsOfAccounts)
        Me.tableaccLevelDigits = New accLevelDigitsDataTable()
        MyBase.Tables.Add(Me.tableaccLevelDigits)
        ' This table's constructor runs its own InitClass, so its four column fields are already
        ' bound when it is added here. Most tables in this list get no columns at construction.
        Me.tablecmnCurrencies = New cmnCurrenciesDataTable()
        MyBase.Tables.Add(Me.tablecmnCurrencies)
        Me.tableTrialBalance = New TrialBalanceDataTable()
        MyBase.Tables.Add(Me.tableTrialBalance)
        Me.tablerptSharesOnBrokerSchema = New rptSharesOnBrokerSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptSharesOnBrokerSchema)
        Me.tableprtPortfolios = New prtPortfoliosDataTable()
        MyBase.Tables.Add(Me.tableprtPortfolios)
        Me.tablecmnSecurities = New cmnSecuritiesDataTable()
        MyBase.Tables.Add(Me.tablecmnSecurities)
        Me.tablerptBrokerPortfolioSchema = New rptBrokerPortfolioSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptBrokerPortfolioSchema)
        Me.tablerptGeographicalDistribution = New rptGeographicalDistributionDataTable()
        MyBase.Tables.Add(Me.tablerptGeographicalDistribution)
        Me.tablerptBondsOnBrokerSchema = New rptBondsOnBrokerSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptBondsOnBrokerSchema)
        Me.tablerptFundsOnBrokerSchema = New rptFundsOnBrokerSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptFundsOnBrokerSchema)
        Me.tablecmnBrokers = New cmnBrokersDataTable()
        MyBase.Tables.Add(Me.tablecmnBrokers)
        Me.tablecmnBonds = New cmnBondsDataTable()
        MyBase.Tables.Add(Me.tablecmnBonds)
        Me.tablerptBondsBrokerPortfolioSchema = New rptBondsBrokerPortfolioSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptBondsBrokerPortfolioSchema)
        Me.tablerptFundsBrokerPortfolioSchema = New rptFundsBrokerPortfolioSchemaDataTable()
        MyBase.Tables.Add(Me.tablerptFundsBrokerPortfolioSchema)
        Me.tablerptInvestmentDistributionByRegion = New rptInvestmentDistributionByRegionDataTable()
        MyBase.Tables.Add(Me.tablerptInvestmentDistributionByRegion)
        Me.tablerptInvestmentDistributionBySector = New rptInvestmentDistributionBySectorDataTable()
        MyBase.Tables.Add(Me.tablerptInvestmentDistributionBySector)
        Me.tablerptPortfolioPosition = New rptPortfolioPositionDataTable()
        MyBase.Tables.Add(Me.tablerptPortfolioPosition)
        Me.tablerptBankAccounts = New rptBankAccountsDataTable()
        MyBase.Tables.Add(Me.tablerptBankAccounts)
        Me.tableAccountSummary = New AccountSummaryDataTable()
        MyBase.Tables.Add(Me.tableAccountSummary)
        Me.tablerptMonthlyProfitLossAnalysis = New rptMonthlyProfitLossAnalysisDataTable()
        MyBase.Tables.Add(Me.tablerptMonthlyProfitLossAnalysis)
        Me.tablerptRevenuesAnalysis = New rptRevenuesAnalysisDataTable()
        MyBase.Tables.Add(Me.tablerptRevenuesAnalysis)
        Me.tablerptExpensesAnalysis = New rptExpensesAnalysisDataTable()
        MyBase.Tables.Add(Me.tablerptExpensesAnalysis)
        Me.tableAPAR = New APARDataTable()
        MyBase.Tables.Add(Me.tableAPAR)
        ' The access-level tables, cmnUserActions and cmnLoginTrials get their columns in their
        ' constructors, so those columns exist as soon as this method finishes.
        ' cmnSecurityActions, added among them, does not.
        Me.tableAccessLevels = New AccessLevelsDataTable()
        MyBase.Tables.Add(Me.tableAccessLevels)
        Me.tableUserAccessLevels = New UserAccessLevelsDataTable()
        MyBase.Tables.Add(Me.tableUserAccessLevels)
        Me.tableGroupAccessLevels = New GroupAccessLevelsDataTable()
        MyBase.Tables.Add(Me.tableGroupAccessLevels)
        Me.tablecmnUserActions = New cmnUserActionsDataTable()
        MyBase.Tables.Add(Me.tablecmnUserActions)
        Me.tablecmnSecurityActions = New cmnSecurityActionsDataTable()
        MyBase.Tables.Add(Me.tablecmnSecurityActions)
        ' cmnLoginTrials is added last, so it has the highest index in Tables.
        Me.tablecmnLoginTrials = New cmnLoginTrialsDataTable()
        MyBase.Tables.Add(Me.tablecmnLoginTrials)
    End Sub

    ''' <summary>
    ''' A table removed from Tables leaves its field; InitVars sets it to Nothing again.
    ''' </summary>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only Remove is acted on. Add and Refresh notifications pass through with no effect on
        ' the fields.
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
            ' The collection raises its change event after the table has left Tables. By the time
            ' InitVars runs, a lookup by that table's name no longer finds it.
            Me.InitVars()
        End If
    End Sub

    ''' <summary>
    ''' Any method attached to a TrialBalance row event must take the sender and a
    ''' TrialBalanceRowChangeEvent with exactly this signature.
    ''' </summary>
    Public Delegate Sub TrialBalanceRowChangeEventHandler(ByVal sender As Object, ByVal e As TrialBalanceRowChangeEvent)

    ''' <summary>
    ''' This handler has the same shape as the one above, with the argument class defined just
    ''' below.
    ''' </summary>
    Public Delegate Sub rptSharesOnBrokerSchemaRowChangeEventHandler(ByVal sender As Object, ByVal e As rptSharesOnBrokerSchemaRowChangeEvent)

    ''' <summary>
    ''' Carries the row and action of a shares-per-broker row change. Both are fixed at
    ''' construction and read-only afterwards.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class rptSharesOnBrokerSchemaRowChangeEvent
        Inherits EventArgs

        ''' <summary>
        ''' The row is stored as passed. There is no null check, so Row returns Nothing if the event
        ''' was raised with Nothing.
        ''' </summary>
        Private eventRow As rptSharesOnBrokerSchemaRow
        ''' <summary>
        ''' DataRowAction is the System.Data enumeration naming the change, for example Add, Change,
        ''' Delete or Commit. Its values are flags.
        ''' </summary>
        Private eventAction As DataRowAction

        ''' <summary>
        ''' MyBase.New only runs the EventArgs constructor. Neither argument is validated.
        ''' </summary>
        Public Sub New(ByVal row As rptSharesOnBrokerSchemaRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        ''' <summary>
        ''' There is no setter, so a handler cannot replace the row. It can still change the row's
        ''' field values through this reference.
        ''' </summary>
        Public ReadOnly Property Row() As rptSharesOnBrokerSchemaRow
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Currency table: the columns cmnCurrenciesRow reads, and typed rows.
    ''' </summary>
    Partial Public Class cmnCurrenciesDataTable

        ''' <summary>
        ''' The typed column properties below return these fields. They hold Nothing until InitClass
        ''' or InitVars assigns them.
        ''' </summary>
        Private columnNameAr As DataColumn
        Private columnNameEn As DataColumn
        ''' <summary>
        ''' The rate is held as a Double, a binary floating-point value, so a rate such as 0.1 is
        ''' stored only approximately.
        ''' </summary>
        Private columnMidConversionRate As DataColumn
        ''' <summary>
        ''' NumberOfDigits is a Short, which holds -32768 to 32767. A value outside that range fails
        ''' conversion when it is put in this column.
        ''' </summary>
        Private columnNumberOfDigits As DataColumn

        ''' <summary>
        ''' This constructor is Friend, so only code in the same assembly can create the table, as
        ''' the dataset's InitClass does.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnCurrencies")
            ' Building the columns here means all four fields are set as soon as the table exists,
            ' before any Fill or NewRow.
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Only the name is taken from the given table. No columns are added and InitClass is not
        ''' called, so all four column fields stay Nothing until InitVars runs against columns added
        ''' some other way.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' Returns the column object itself, which can be used as a DataRow indexer key in place of
        ''' the string "NameAr".
        ''' </summary>
        Friend ReadOnly Property NameArColumn() As DataColumn
            Get
                Return Me.columnNameAr
            End Get
        End Property

        Friend ReadOnly Property NameEnColumn() As DataColumn
            Get
                Return Me.columnNameEn
            End Get
        End Property

        Friend ReadOnly Property MidConversionRateColumn() As DataColumn
            Get
                Return Me.columnMidConversionRate
            End Get
        End Property

        Friend ReadOnly Property NumberOfDigitsColumn() As DataColumn
            Get
                Return Me.columnNumberOfDigits
            End Get
        End Property

        ''' <summary>
        ''' Rebinds the column fields by name, as InitClass names them.
        ''' </summary>
        Friend Sub InitVars()
            ' Columns(name) returns Nothing when no column has that name. After a column is
            ' removed or renamed, its field therefore becomes Nothing rather than keeping the
            ' detached column.
            Me.columnNameAr = MyBase.Columns("NameAr")
            Me.columnNameEn = MyBase.Columns("NameEn")
            Me.columnMidConversionRate = MyBase.Columns("MidConversionRate")
            Me.columnNumberOfDigits = MyBase.Columns("NumberOfDigits")
        End Sub

        Private Sub InitClass()
            ' The arguments are the name, the type, no expression and Element mapping. The value
            ' is stored rather than computed, and WriteXml writes it as a child element.
            Me.columnNameAr = New DataColumn("NameAr", GetType(String), Nothing, System.Data.MappingType.Element)
            ' Columns.Add throws on a name already in the table, so InitClass must run at most
            ' once per table instance.
            MyBase.Columns.Add(Me.columnNameAr)
            Me.columnNameEn = New DataColumn("NameEn", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNameEn)
            ' Double is the type NewRow and Fill convert incoming values to. For example, a
            ' decimal value of 3.75 from the source arrives as the Double 3.75.
            Me.columnMidConversionRate = New DataColumn("MidConversionRate", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMidConversionRate)
            Me.columnNumberOfDigits = New DataColumn("NumberOfDigits", GetType(Short), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNumberOfDigits)
        End Sub

        ''' <summary>
        ''' DataTable calls this whenever it creates a row, whether through NewRow or during a fill.
        ''' Every row of this table is therefore a cmnCurrenciesRow, and casting one to that type
        ''' succeeds.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New cmnCurrenciesRow(builder)
        End Function

        ''' <summary>
        ''' This must name the same class that NewRowFromBuilder constructs, so the table's reported
        ''' row type matches the rows it actually holds.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(cmnCurrenciesRow)
        End Function

    End Class

    ' Tables with the columns the screens name before they fill them or fill them by hand.

    ''' <summary>
    ''' Rows of the access levels report: filled from cmnAccessLevels joined to cmnSystems.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class AccessLevelsDataTable
        Inherits DataTable

        ''' <summary>
        ''' The columns are added in the constructor, so they exist before any Fill. A result set
        ''' with systemName and procedureName columns lands in them, and under the adapter's default
        ''' schema action any other result column is appended.
        ''' </summary>
        Friend Sub New()
            MyBase.New("AccessLevels")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' This copies the name only. Unlike the parameterless constructor, it adds neither column.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' InitVars is empty because no column is kept in a field. Code reaches the columns by
        ''' name, as in Columns("systemName").
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' Fill places result values into these columns by matching names. A differently named
            ' source column becomes an extra column, and this one stays DBNull on every row.
            MyBase.Columns.Add(New DataColumn("systemName", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("procedureName", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Rows of the user access levels report, added one by one by the screen.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class UserAccessLevelsDataTable
        Inherits DataTable

        ''' <summary>
        ''' Rows are added by code rather than by a fill. Because all four columns are String, a
        ''' user id stored here is text even where its source is numeric.
        ''' </summary>
        Friend Sub New()
            MyBase.New("UserAccessLevels")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' No column fields exist here, so there is nothing to rebind.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' UserId, UserName, systemName and procedureName define the row shape a screen writes
            ' into, one value per column.
            MyBase.Columns.Add(New DataColumn("UserId", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("UserName", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("systemName", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("procedureName", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Rows of the group access levels report, added one by one by the screen.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class GroupAccessLevelsDataTable
        Inherits DataTable

        ''' <summary>
        ''' Only these three columns exist from construction. Writing to any other column name on a
        ''' row fails unless that column is added first.
        ''' </summary>
        Friend Sub New()
            MyBase.New("GroupAccessLevels")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' InitVars does nothing, because each column is looked up by name when used.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' GroupName stands in the position that UserId and UserName take in the user table.
            ' systemName and procedureName keep the same names across all three access-level
            ' tables.
            MyBase.Columns.Add(New DataColumn("GroupName", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("systemName", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("procedureName", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Action types of the user actions log. The action combo shows and returns actionType.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnUserActionsDataTable
        Inherits DataTable

        ''' <summary>
        ''' Only actionType is defined. Any further columns in a fill result are appended after it.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnUserActions")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' No column fields are held, so there is nothing to reset.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' As a String column, it accepts any text and allows DBNull by default.
            MyBase.Columns.Add(New DataColumn("actionType", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Failed logins. The grid's column styles name these columns; the Fill adds the others.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnLoginTrialsDataTable
        Inherits DataTable

        ''' <summary>
        ''' These four columns exist from construction. When a fill adds further result columns,
        ''' they come after logDate, IPAddress and ComputerName in the column order.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnLoginTrials")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' InitVars is empty, matching the other tables that keep no column fields.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' Renaming a column here also means renaming it wherever a grid or code refers to it
            ' by name.
            MyBase.Columns.Add(New DataColumn("userId", GetType(String), Nothing, System.Data.MappingType.Element))
            ' logDate is typed Date, so filled values must convert to DateTime. DBNull is still
            ' allowed because AllowDBNull defaults to True.
            MyBase.Columns.Add(New DataColumn("logDate", GetType(Date), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("IPAddress", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("ComputerName", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ' Tables no screen uses: empty until something fills them.

    Public Class rptPrtShrTransRepDataTable
        Inherits DataTable

        ''' <summary>
        ''' No InitClass is called. The table starts with zero columns, and Columns is populated
        ''' only by whatever loads the table.
        ''' </summary>
        Friend Sub New()
            MyBase.New("rptPrtShrTransRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' With no columns of its own, the table has nothing to rebind here.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptPrtBndTransRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptPrtBndTransRep")
        End Sub

        ''' <summary>
        ''' The name-only copy matches the parameterless constructor, since neither adds columns.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptPrtFundTransRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptPrtFundTransRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptSharesPortfolioRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptSharesPortfolioRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' The name must match what a fill or report expects of rptBondsPortfolioSchema. Only the name,
    ''' not any schema, is fixed here.
    ''' </summary>
    Public Class rptBondsPortfolioSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBondsPortfolioSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBondsPortfolioRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBondsPortfolioRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptFundsPortfolioSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptFundsPortfolioSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptFundsPortfolioRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptFundsPortfolioRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptSharesPortfolioSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptSharesPortfolioSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' An empty table with only its name set. Code reading a column from it before a fill gets
    ''' Nothing from Columns(name).
    ''' </summary>
    Public Class GetAccountingTransactionDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("GetAccountingTransaction")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class GetAccountTransactionDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("GetAccountTransaction")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptPortfolioSharesSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptPortfolioSharesSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptPortfolioFundsSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptPortfolioFundsSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptPortfolioBondsSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptPortfolioBondsSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' This table and rptSharesPortfolioRep are separate objects, so filling one leaves the other
    ''' empty.
    ''' </summary>
    Public Class rptSharesPortfolioRep_WithDateDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptSharesPortfolioRep_WithDate")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptShareRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptShareRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBondRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBondRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptFundsPortfolioRep_WithDateDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptFundsPortfolioRep_WithDate")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptFundRepDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptFundRep")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBondsPortfolioRep_WithDateDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBondsPortfolioRep_WithDate")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' The suffix 1 keeps this table name distinct from GetAccountingTransaction, which Tables.Add
    ''' requires.
    ''' </summary>
    Public Class GetAccountingTransaction1DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("GetAccountingTransaction1")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class StatementOfAccountsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("StatementOfAccounts")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class GetChartsOfAccountsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("GetChartsOfAccounts")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' With zero columns, NewRow on this table yields a row that holds no values until columns are
    ''' added.
    ''' </summary>
    Public Class accLevelDigitsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accLevelDigits")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class prtPortfoliosDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtPortfolios")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnSecurities gets no columns here. Its schema is whatever the loading query returns.
    ''' </summary>
    Public Class cmnSecuritiesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnSecurities")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBrokerPortfolioSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBrokerPortfolioSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptGeographicalDistributionDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptGeographicalDistribution")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBondsOnBrokerSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBondsOnBrokerSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptFundsOnBrokerSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptFundsOnBrokerSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' The broker table starts empty and columnless, just like cmnBonds below.
    ''' </summary>
    Public Class cmnBrokersDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnBrokers")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class cmnBondsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnBonds")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBondsBrokerPortfolioSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBondsBrokerPortfolioSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptFundsBrokerPortfolioSchemaDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptFundsBrokerPortfolioSchema")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptInvestmentDistributionByRegionDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptInvestmentDistributionByRegion")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptInvestmentDistributionBySectorDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptInvestmentDistributionBySector")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' The constructor sets only the table name, which is also the key for
    ''' Tables("rptPortfolioPosition").
    ''' </summary>
    Public Class rptPortfolioPositionDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptPortfolioPosition")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptBankAccountsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptBankAccounts")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class AccountSummaryDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("AccountSummary")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptMonthlyProfitLossAnalysisDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptMonthlyProfitLossAnalysis")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptRevenuesAnalysisDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptRevenuesAnalysis")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    Public Class rptExpensesAnalysisDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("rptExpensesAnalysis")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' APAR is registered under this exact name, so a lookup through Tables must use the same
    ''' letters.
    ''' </summary>
    Public Class APARDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("APAR")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' Unlike cmnUserActions, this table predefines no column, so a control bound to it sees
    ''' columns only after it is filled.
    ''' </summary>
    Public Class cmnSecurityActionsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnSecurityActions")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' InitVars does nothing here either, because no column is kept in a field.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

    End Class

End Class
