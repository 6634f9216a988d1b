<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(),  _
 Global.System.ComponentModel.ToolboxItemAttribute(true)>  _
Partial Public Class dsReports
    Inherits Global.System.Data.DataSet
    
    Private tablerptPrtShrTransRep As rptPrtShrTransRepDataTable
    
    Private tablerptPrtBndTransRep As rptPrtBndTransRepDataTable
    
    Private tablerptPrtFundTransRep As rptPrtFundTransRepDataTable
    
    Private tablerptSharesPortfolioRep As rptSharesPortfolioRepDataTable
    
    Private tablerptBondsPortfolioSchema As rptBondsPortfolioSchemaDataTable
    
    Private tablerptBondsPortfolioRep As rptBondsPortfolioRepDataTable
    
    Private tablerptFundsPortfolioSchema As rptFundsPortfolioSchemaDataTable
    
    Private tablerptFundsPortfolioRep As rptFundsPortfolioRepDataTable
    
    Private tablerptSharesPortfolioSchema As rptSharesPortfolioSchemaDataTable
    
    Private tableGetAccountingTransaction As GetAccountingTransactionDataTable
    
    Private tableGetAccountTransaction As GetAccountTransactionDataTable
    
    Private tablerptPortfolioSharesSchema As rptPortfolioSharesSchemaDataTable
    
    Private tablerptPortfolioFundsSchema As rptPortfolioFundsSchemaDataTable
    
    Private tablerptPortfolioBondsSchema As rptPortfolioBondsSchemaDataTable
    
    Private tablerptSharesPortfolioRep_WithDate As rptSharesPortfolioRep_WithDateDataTable
    
    Private tablerptShareRep As rptShareRepDataTable
    
    Private tablerptBondRep As rptBondRepDataTable
    
    Private tablerptFundsPortfolioRep_WithDate As rptFundsPortfolioRep_WithDateDataTable
    
    Private tablerptFundRep As rptFundRepDataTable
    
    Private tablerptBondsPortfolioRep_WithDate As rptBondsPortfolioRep_WithDateDataTable
    
    Private tableGetAccountingTransaction1 As GetAccountingTransaction1DataTable
    
    Private tableStatementOfAccounts As StatementOfAccountsDataTable
    
    Private tableGetChartsOfAccounts As GetChartsOfAccountsDataTable
    
    Private tableaccLevelDigits As accLevelDigitsDataTable
    
    Private tablecmnCurrencies As cmnCurrenciesDataTable
    
    Private tableTrialBalance As TrialBalanceDataTable
    
    Private tablerptSharesOnBrokerSchema As rptSharesOnBrokerSchemaDataTable
    
    Private tableprtPortfolios As prtPortfoliosDataTable
    
    Private tablecmnSecurities As cmnSecuritiesDataTable
    
    Private tablerptBrokerPortfolioSchema As rptBrokerPortfolioSchemaDataTable
    
    Private tablerptGeographicalDistribution As rptGeographicalDistributionDataTable
    
    Private tablerptBondsOnBrokerSchema As rptBondsOnBrokerSchemaDataTable
    
    Private tablerptFundsOnBrokerSchema As rptFundsOnBrokerSchemaDataTable
    
    Private tablecmnBrokers As cmnBrokersDataTable
    
    Private tablecmnBonds As cmnBondsDataTable
    
    Private tablerptBondsBrokerPortfolioSchema As rptBondsBrokerPortfolioSchemaDataTable
    
    Private tablerptFundsBrokerPortfolioSchema As rptFundsBrokerPortfolioSchemaDataTable
    
    Private tablerptInvestmentDistributionByRegion As rptInvestmentDistributionByRegionDataTable
    
    Private tablerptInvestmentDistributionBySector As rptInvestmentDistributionBySectorDataTable
    
    Private tablerptPortfolioPosition As rptPortfolioPositionDataTable
    
    Private tablerptBankAccounts As rptBankAccountsDataTable
    
    Private tableAccountSummary As AccountSummaryDataTable
    
    Private tablerptMonthlyProfitLossAnalysis As rptMonthlyProfitLossAnalysisDataTable
    
    Private tablerptRevenuesAnalysis As rptRevenuesAnalysisDataTable
    
    Private tablerptExpensesAnalysis As rptExpensesAnalysisDataTable
    
    Private tableAPAR As APARDataTable
    
    Private tableAccessLevels As AccessLevelsDataTable
    
    Private tableUserAccessLevels As UserAccessLevelsDataTable
    
    Private tableGroupAccessLevels As GroupAccessLevelsDataTable
    
    Private tablecmnUserActions As cmnUserActionsDataTable
    
    Private tablecmnSecurityActions As cmnSecurityActionsDataTable
    
    Private tablecmnLoginTrials As cmnLoginTrialsDataTable
    
    Public Sub New()
        MyBase.New
        Me.InitClass
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New
        Dim strSchema As String = CType(info.GetValue("XmlSchema", GetType(String)),String)
        If (Not (strSchema) Is Nothing) Then
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet()
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
            If (Not (ds.Tables("rptPrtShrTransRep")) Is Nothing) Then
                Me.Tables.Add(New rptPrtShrTransRepDataTable(ds.Tables("rptPrtShrTransRep")))
            End If
            If (Not (ds.Tables("rptPrtBndTransRep")) Is Nothing) Then
                Me.Tables.Add(New rptPrtBndTransRepDataTable(ds.Tables("rptPrtBndTransRep")))
            End If
            If (Not (ds.Tables("rptPrtFundTransRep")) Is Nothing) Then
                Me.Tables.Add(New rptPrtFundTransRepDataTable(ds.Tables("rptPrtFundTransRep")))
            End If
            If (Not (ds.Tables("rptSharesPortfolioRep")) Is Nothing) Then
                Me.Tables.Add(New rptSharesPortfolioRepDataTable(ds.Tables("rptSharesPortfolioRep")))
            End If
            If (Not (ds.Tables("rptBondsPortfolioSchema")) Is Nothing) Then
                Me.Tables.Add(New rptBondsPortfolioSchemaDataTable(ds.Tables("rptBondsPortfolioSchema")))
            End If
            If (Not (ds.Tables("rptBondsPortfolioRep")) Is Nothing) Then
                Me.Tables.Add(New rptBondsPortfolioRepDataTable(ds.Tables("rptBondsPortfolioRep")))
            End If
            If (Not (ds.Tables("rptFundsPortfolioSchema")) Is Nothing) Then
                Me.Tables.Add(New rptFundsPortfolioSchemaDataTable(ds.Tables("rptFundsPortfolioSchema")))
            End If
            If (Not (ds.Tables("rptFundsPortfolioRep")) Is Nothing) Then
                Me.Tables.Add(New rptFundsPortfolioRepDataTable(ds.Tables("rptFundsPortfolioRep")))
            End If
            If (Not (ds.Tables("rptSharesPortfolioSchema")) Is Nothing) Then
                Me.Tables.Add(New rptSharesPortfolioSchemaDataTable(ds.Tables("rptSharesPortfolioSchema")))
            End If
            If (Not (ds.Tables("GetAccountingTransaction")) Is Nothing) Then
                Me.Tables.Add(New GetAccountingTransactionDataTable(ds.Tables("GetAccountingTransaction")))
            End If
            If (Not (ds.Tables("GetAccountTransaction")) Is Nothing) Then
                Me.Tables.Add(New GetAccountTransactionDataTable(ds.Tables("GetAccountTransaction")))
            End If
            If (Not (ds.Tables("rptPortfolioSharesSchema")) Is Nothing) Then
                Me.Tables.Add(New rptPortfolioSharesSchemaDataTable(ds.Tables("rptPortfolioSharesSchema")))
            End If
            If (Not (ds.Tables("rptPortfolioFundsSchema")) Is Nothing) Then
                Me.Tables.Add(New rptPortfolioFundsSchemaDataTable(ds.Tables("rptPortfolioFundsSchema")))
            End If
            If (Not (ds.Tables("rptPortfolioBondsSchema")) Is Nothing) Then
                Me.Tables.Add(New rptPortfolioBondsSchemaDataTable(ds.Tables("rptPortfolioBondsSchema")))
            End If
            If (Not (ds.Tables("rptSharesPortfolioRep_WithDate")) Is Nothing) Then
                Me.Tables.Add(New rptSharesPortfolioRep_WithDateDataTable(ds.Tables("rptSharesPortfolioRep_WithDate")))
            End If
            If (Not (ds.Tables("rptShareRep")) Is Nothing) Then
                Me.Tables.Add(New rptShareRepDataTable(ds.Tables("rptShareRep")))
            End If
            If (Not (ds.Tables("rptBondRep")) Is Nothing) Then
                Me.Tables.Add(New rptBondRepDataTable(ds.Tables("rptBondRep")))
            End If
            If (Not (ds.Tables("rptFundsPortfolioRep_WithDate")) Is Nothing) Then
                Me.Tables.Add(New rptFundsPortfolioRep_WithDateDataTable(ds.Tables("rptFundsPortfolioRep_WithDate")))
            End If
            If (Not (ds.Tables("rptFundRep")) Is Nothing) Then
                Me.Tables.Add(New rptFundRepDataTable(ds.Tables("rptFundRep")))
            End If
            If (Not (ds.Tables("rptBondsPortfolioRep_WithDate")) Is Nothing) Then
                Me.Tables.Add(New rptBondsPortfolioRep_WithDateDataTable(ds.Tables("rptBondsPortfolioRep_WithDate")))
            End If
            If (Not (ds.Tables("GetAccountingTransaction1")) Is Nothing) Then
                Me.Tables.Add(New GetAccountingTransaction1DataTable(ds.Tables("GetAccountingTransaction1")))
            End If
            If (Not (ds.Tables("StatementOfAccounts")) Is Nothing) Then
                Me.Tables.Add(New StatementOfAccountsDataTable(ds.Tables("StatementOfAccounts")))
            End If
            If (Not (ds.Tables("GetChartsOfAccounts")) Is Nothing) Then
                Me.Tables.Add(New GetChartsOfAccountsDataTable(ds.Tables("GetChartsOfAccounts")))
            End If
            If (Not (ds.Tables("accLevelDigits")) Is Nothing) Then
                Me.Tables.Add(New accLevelDigitsDataTable(ds.Tables("accLevelDigits")))
            End If
            If (Not (ds.Tables("cmnCurrencies")) Is Nothing) Then
                Me.Tables.Add(New cmnCurrenciesDataTable(ds.Tables("cmnCurrencies")))
            End If
            If (Not (ds.Tables("TrialBalance")) Is Nothing) Then
                Me.Tables.Add(New TrialBalanceDataTable(ds.Tables("TrialBalance")))
            End If
            If (Not (ds.Tables("rptSharesOnBrokerSchema")) Is Nothing) Then
                Me.Tables.Add(New rptSharesOnBrokerSchemaDataTable(ds.Tables("rptSharesOnBrokerSchema")))
            End If
            If (Not (ds.Tables("prtPortfolios")) Is Nothing) Then
                Me.Tables.Add(New prtPortfoliosDataTable(ds.Tables("prtPortfolios")))
            End If
            If (Not (ds.Tables("cmnSecurities")) Is Nothing) Then
                Me.Tables.Add(New cmnSecuritiesDataTable(ds.Tables("cmnSecurities")))
            End If
            If (Not (ds.Tables("rptBrokerPortfolioSchema")) Is Nothing) Then
                Me.Tables.Add(New rptBrokerPortfolioSchemaDataTable(ds.Tables("rptBrokerPortfolioSchema")))
            End If
            If (Not (ds.Tables("rptGeographicalDistribution")) Is Nothing) Then
                Me.Tables.Add(New rptGeographicalDistributionDataTable(ds.Tables("rptGeographicalDistribution")))
            End If
            If (Not (ds.Tables("rptBondsOnBrokerSchema")) Is Nothing) Then
                Me.Tables.Add(New rptBondsOnBrokerSchemaDataTable(ds.Tables("rptBondsOnBrokerSchema")))
            End If
            If (Not (ds.Tables("rptFundsOnBrokerSchema")) Is Nothing) Then
                Me.Tables.Add(New rptFundsOnBrokerSchemaDataTable(ds.Tables("rptFundsOnBrokerSchema")))
            End If
            If (Not (ds.Tables("cmnBrokers")) Is Nothing) Then
                Me.Tables.Add(New cmnBrokersDataTable(ds.Tables("cmnBrokers")))
            End If
            If (Not (ds.Tables("cmnBonds")) Is Nothing) Then
                Me.Tables.Add(New cmnBondsDataTable(ds.Tables("cmnBonds")))
            End If
            If (Not (ds.Tables("rptBondsBrokerPortfolioSchema")) Is Nothing) Then
                Me.Tables.Add(New rptBondsBrokerPortfolioSchemaDataTable(ds.Tables("rptBondsBrokerPortfolioSchema")))
            End If
            If (Not (ds.Tables("rptFundsBrokerPortfolioSchema")) Is Nothing) Then
                Me.Tables.Add(New rptFundsBrokerPortfolioSchemaDataTable(ds.Tables("rptFundsBrokerPortfolioSchema")))
            End If
            If (Not (ds.Tables("rptInvestmentDistributionByRegion")) Is Nothing) Then
                Me.Tables.Add(New rptInvestmentDistributionByRegionDataTable(ds.Tables("rptInvestmentDistributionByRegion")))
            End If
            If (Not (ds.Tables("rptInvestmentDistributionBySector")) Is Nothing) Then
                Me.Tables.Add(New rptInvestmentDistributionBySectorDataTable(ds.Tables("rptInvestmentDistributionBySector")))
            End If
            If (Not (ds.Tables("rptPortfolioPosition")) Is Nothing) Then
                Me.Tables.Add(New rptPortfolioPositionDataTable(ds.Tables("rptPortfolioPosition")))
            End If
            If (Not (ds.Tables("rptBankAccounts")) Is Nothing) Then
                Me.Tables.Add(New rptBankAccountsDataTable(ds.Tables("rptBankAccounts")))
            End If
            If (Not (ds.Tables("AccountSummary")) Is Nothing) Then
                Me.Tables.Add(New AccountSummaryDataTable(ds.Tables("AccountSummary")))
            End If
            If (Not (ds.Tables("rptMonthlyProfitLossAnalysis")) Is Nothing) Then
                Me.Tables.Add(New rptMonthlyProfitLossAnalysisDataTable(ds.Tables("rptMonthlyProfitLossAnalysis")))
            End If
            If (Not (ds.Tables("rptRevenuesAnalysis")) Is Nothing) Then
                Me.Tables.Add(New rptRevenuesAnalysisDataTable(ds.Tables("rptRevenuesAnalysis")))
            End If
            If (Not (ds.Tables("rptExpensesAnalysis")) Is Nothing) Then
                Me.Tables.Add(New rptExpensesAnalysisDataTable(ds.Tables("rptExpensesAnalysis")))
            End If
            If (Not (ds.Tables("APAR")) Is Nothing) Then
                Me.Tables.Add(New APARDataTable(ds.Tables("APAR")))
            End If
            If (Not (ds.Tables("AccessLevels")) Is Nothing) Then
                Me.Tables.Add(New AccessLevelsDataTable(ds.Tables("AccessLevels")))
            End If
            If (Not (ds.Tables("UserAccessLevels")) Is Nothing) Then
                Me.Tables.Add(New UserAccessLevelsDataTable(ds.Tables("UserAccessLevels")))
            End If
            If (Not (ds.Tables("GroupAccessLevels")) Is Nothing) Then
                Me.Tables.Add(New GroupAccessLevelsDataTable(ds.Tables("GroupAccessLevels")))
            End If
            If (Not (ds.Tables("cmnUserActions")) Is Nothing) Then
                Me.Tables.Add(New cmnUserActionsDataTable(ds.Tables("cmnUserActions")))
            End If
            If (Not (ds.Tables("cmnSecurityActions")) Is Nothing) Then
                Me.Tables.Add(New cmnSecurityActionsDataTable(ds.Tables("cmnSecurityActions")))
            End If
            If (Not (ds.Tables("cmnLoginTrials")) Is Nothing) Then
                Me.Tables.Add(New cmnLoginTrialsDataTable(ds.Tables("cmnLoginTrials")))
            End If
            Me.DataSetName = ds.DataSetName
            Me.Prefix = ds.Prefix
            Me.Namespace = ds.Namespace
            Me.Locale = ds.Locale
            Me.CaseSensitive = ds.CaseSensitive
            Me.EnforceConstraints = ds.EnforceConstraints
            Me.Merge(ds, false, Global.System.Data.MissingSchemaAction.Add)
            Me.InitVars
        Else
            Me.InitClass
        End If
        Me.GetSerializationData(info, context)
        Dim schemaChangedHandler As Global.System.ComponentModel.CollectionChangeEventHandler = AddressOf Me.SchemaChanged
        AddHandler Me.Tables.CollectionChanged, schemaChangedHandler
        AddHandler Me.Relations.CollectionChanged, schemaChangedHandler
    End Sub
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPrtShrTransRep() As rptPrtShrTransRepDataTable
        Get
            Return Me.tablerptPrtShrTransRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPrtBndTransRep() As rptPrtBndTransRepDataTable
        Get
            Return Me.tablerptPrtBndTransRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPrtFundTransRep() As rptPrtFundTransRepDataTable
        Get
            Return Me.tablerptPrtFundTransRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptSharesPortfolioRep() As rptSharesPortfolioRepDataTable
        Get
            Return Me.tablerptSharesPortfolioRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBondsPortfolioSchema() As rptBondsPortfolioSchemaDataTable
        Get
            Return Me.tablerptBondsPortfolioSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBondsPortfolioRep() As rptBondsPortfolioRepDataTable
        Get
            Return Me.tablerptBondsPortfolioRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptFundsPortfolioSchema() As rptFundsPortfolioSchemaDataTable
        Get
            Return Me.tablerptFundsPortfolioSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptFundsPortfolioRep() As rptFundsPortfolioRepDataTable
        Get
            Return Me.tablerptFundsPortfolioRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptSharesPortfolioSchema() As rptSharesPortfolioSchemaDataTable
        Get
            Return Me.tablerptSharesPortfolioSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GetAccountingTransaction() As GetAccountingTransactionDataTable
        Get
            Return Me.tableGetAccountingTransaction
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GetAccountTransaction() As GetAccountTransactionDataTable
        Get
            Return Me.tableGetAccountTransaction
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPortfolioSharesSchema() As rptPortfolioSharesSchemaDataTable
        Get
            Return Me.tablerptPortfolioSharesSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPortfolioFundsSchema() As rptPortfolioFundsSchemaDataTable
        Get
            Return Me.tablerptPortfolioFundsSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPortfolioBondsSchema() As rptPortfolioBondsSchemaDataTable
        Get
            Return Me.tablerptPortfolioBondsSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptSharesPortfolioRep_WithDate() As rptSharesPortfolioRep_WithDateDataTable
        Get
            Return Me.tablerptSharesPortfolioRep_WithDate
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptShareRep() As rptShareRepDataTable
        Get
            Return Me.tablerptShareRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBondRep() As rptBondRepDataTable
        Get
            Return Me.tablerptBondRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptFundsPortfolioRep_WithDate() As rptFundsPortfolioRep_WithDateDataTable
        Get
            Return Me.tablerptFundsPortfolioRep_WithDate
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptFundRep() As rptFundRepDataTable
        Get
            Return Me.tablerptFundRep
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBondsPortfolioRep_WithDate() As rptBondsPortfolioRep_WithDateDataTable
        Get
            Return Me.tablerptBondsPortfolioRep_WithDate
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GetAccountingTransaction1() As GetAccountingTransaction1DataTable
        Get
            Return Me.tableGetAccountingTransaction1
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property StatementOfAccounts() As StatementOfAccountsDataTable
        Get
            Return Me.tableStatementOfAccounts
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property GetChartsOfAccounts() As GetChartsOfAccountsDataTable
        Get
            Return Me.tableGetChartsOfAccounts
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accLevelDigits() As accLevelDigitsDataTable
        Get
            Return Me.tableaccLevelDigits
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnCurrencies() As cmnCurrenciesDataTable
        Get
            Return Me.tablecmnCurrencies
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property TrialBalance() As TrialBalanceDataTable
        Get
            Return Me.tableTrialBalance
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptSharesOnBrokerSchema() As rptSharesOnBrokerSchemaDataTable
        Get
            Return Me.tablerptSharesOnBrokerSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtPortfolios() As prtPortfoliosDataTable
        Get
            Return Me.tableprtPortfolios
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnSecurities() As cmnSecuritiesDataTable
        Get
            Return Me.tablecmnSecurities
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBrokerPortfolioSchema() As rptBrokerPortfolioSchemaDataTable
        Get
            Return Me.tablerptBrokerPortfolioSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptGeographicalDistribution() As rptGeographicalDistributionDataTable
        Get
            Return Me.tablerptGeographicalDistribution
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBondsOnBrokerSchema() As rptBondsOnBrokerSchemaDataTable
        Get
            Return Me.tablerptBondsOnBrokerSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptFundsOnBrokerSchema() As rptFundsOnBrokerSchemaDataTable
        Get
            Return Me.tablerptFundsOnBrokerSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnBrokers() As cmnBrokersDataTable
        Get
            Return Me.tablecmnBrokers
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnBonds() As cmnBondsDataTable
        Get
            Return Me.tablecmnBonds
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptBondsBrokerPortfolioSchema() As rptBondsBrokerPortfolioSchemaDataTable
        Get
            Return Me.tablerptBondsBrokerPortfolioSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptFundsBrokerPortfolioSchema() As rptFundsBrokerPortfolioSchemaDataTable
        Get
            Return Me.tablerptFundsBrokerPortfolioSchema
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptInvestmentDistributionByRegion() As rptInvestmentDistributionByRegionDataTable
        Get
            Return Me.tablerptInvestmentDistributionByRegion
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptInvestmentDistributionBySector() As rptInvestmentDistributionBySectorDataTable
        Get
            Return Me.tablerptInvestmentDistributionBySector
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property rptPortfolioPosition() As rptPortfolioPositionDataTable
        Get
            Return Me.tablerptPortfolioPosition
        End Get
    End Property
    
End Class
