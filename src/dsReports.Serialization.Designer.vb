Partial Public Class dsReports
    Inherits Global.System.Data.DataSet

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property rptBankAccounts() As rptBankAccountsDataTable
        Get
            Return Me.tablerptBankAccounts
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AccountSummary() As AccountSummaryDataTable
        Get
            Return Me.tableAccountSummary
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property rptMonthlyProfitLossAnalysis() As rptMonthlyProfitLossAnalysisDataTable
        Get
            Return Me.tablerptMonthlyProfitLossAnalysis
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property rptRevenuesAnalysis() As rptRevenuesAnalysisDataTable
        Get
            Return Me.tablerptRevenuesAnalysis
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property rptExpensesAnalysis() As rptExpensesAnalysisDataTable
        Get
            Return Me.tablerptExpensesAnalysis
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property APAR() As APARDataTable
        Get
            Return Me.tableAPAR
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AccessLevels() As AccessLevelsDataTable
        Get
            Return Me.tableAccessLevels
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property UserAccessLevels() As UserAccessLevelsDataTable
        Get
            Return Me.tableUserAccessLevels
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property GroupAccessLevels() As GroupAccessLevelsDataTable
        Get
            Return Me.tableGroupAccessLevels
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property cmnUserActions() As cmnUserActionsDataTable
        Get
            Return Me.tablecmnUserActions
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property cmnSecurityActions() As cmnSecurityActionsDataTable
        Get
            Return Me.tablecmnSecurityActions
        End Get
    End Property

    <Global.System.ComponentModel.Browsable(False), _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property cmnLoginTrials() As cmnLoginTrialsDataTable
        Get
            Return Me.tablecmnLoginTrials
        End Get
    End Property

    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsReports = CType(MyBase.Clone, dsReports)
        cln.InitVars()
        Return cln
    End Function

    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        Me.Reset()
        Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
        ds.ReadXml(reader)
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
        Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
        Me.InitVars()
    End Sub

    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function

    Friend Sub InitVars()

        Me.tablerptPrtShrTransRep = CType(Me.Tables("rptPrtShrTransRep"), rptPrtShrTransRepDataTable)
        If (Not (Me.tablerptPrtShrTransRep) Is Nothing) Then
            Me.tablerptPrtShrTransRep.InitVars()
        End If
        Me.tablerptPrtBndTransRep = CType(Me.Tables("rptPrtBndTransRep"), rptPrtBndTransRepDataTable)
        If (Not (Me.tablerptPrtBndTransRep) Is Nothing) Then
            Me.tablerptPrtBndTransRep.InitVars()
        End If
        Me.tablerptPrtFundTransRep = CType(Me.Tables("rptPrtFundTransRep"), rptPrtFundTransRepDataTable)
        If (Not (Me.tablerptPrtFundTransRep) Is Nothing) Then
            Me.tablerptPrtFundTransRep.InitVars()
        End If
        Me.tablerptSharesPortfolioRep = CType(Me.Tables("rptSharesPortfolioRep"), rptSharesPortfolioRepDataTable)
        If (Not (Me.tablerptSharesPortfolioRep) Is Nothing) Then
            Me.tablerptSharesPortfolioRep.InitVars()
        End If
        Me.tablerptBondsPortfolioSchema = CType(Me.Tables("rptBondsPortfolioSchema"), rptBondsPortfolioSchemaDataTable)
        If (Not (Me.tablerptBondsPortfolioSchema) Is Nothing) Then
            Me.tablerptBondsPortfolioSchema.InitVars()
        End If
        Me.tablerptBondsPortfolioRep = CType(Me.Tables("rptBondsPortfolioRep"), rptBondsPortfolioRepDataTable)
        If (Not (Me.tablerptBondsPortfolioRep) Is Nothing) Then
            Me.tablerptBondsPortfolioRep.InitVars()
        End If
        Me.tablerptFundsPortfolioSchema = CType(Me.Tables("rptFundsPortfolioSchema"), rptFundsPortfolioSchemaDataTable)
        If (Not (Me.tablerptFundsPortfolioSchema) Is Nothing) Then
            Me.tablerptFundsPortfolioSchema.InitVars()
        End If
        Me.tablerptFundsPortfolioRep = CType(Me.Tables("rptFundsPortfolioRep"), rptFundsPortfolioRepDataTable)
        If (Not (Me.tablerptFundsPortfolioRep) Is Nothing) Then
            Me.tablerptFundsPortfolioRep.InitVars()
        End If
        Me.tablerptSharesPortfolioSchema = CType(Me.Tables("rptSharesPortfolioSchema"), rptSharesPortfolioSchemaDataTable)
        If (Not (Me.tablerptSharesPortfolioSchema) Is Nothing) Then
            Me.tablerptSharesPortfolioSchema.InitVars()
        End If
        Me.tableGetAccountingTransaction = CType(Me.Tables("GetAccountingTransaction"), GetAccountingTransactionDataTable)
        If (Not (Me.tableGetAccountingTransaction) Is Nothing) Then
            Me.tableGetAccountingTransaction.InitVars()
        End If
        Me.tableGetAccountTransaction = CType(Me.Tables("GetAccountTransaction"), GetAccountTransactionDataTable)
        If (Not (Me.tableGetAccountTransaction) Is Nothing) Then
            Me.tableGetAccountTransaction.InitVars()
        End If
        Me.tablerptPortfolioSharesSchema = CType(Me.Tables("rptPortfolioSharesSchema"), rptPortfolioSharesSchemaDataTable)
        If (Not (Me.tablerptPortfolioSharesSchema) Is Nothing) Then
            Me.tablerptPortfolioSharesSchema.InitVars()
        End If
        Me.tablerptPortfolioFundsSchema = CType(Me.Tables("rptPortfolioFundsSchema"), rptPortfolioFundsSchemaDataTable)
        If (Not (Me.tablerptPortfolioFundsSchema) Is Nothing) Then
            Me.tablerptPortfolioFundsSchema.InitVars()
        End If
        Me.tablerptPortfolioBondsSchema = CType(Me.Tables("rptPortfolioBondsSchema"), rptPortfolioBondsSchemaDataTable)
        If (Not (Me.tablerptPortfolioBondsSchema) Is Nothing) Then
            Me.tablerptPortfolioBondsSchema.InitVars()
        End If
        Me.tablerptSharesPortfolioRep_WithDate = CType(Me.Tables("rptSharesPortfolioRep_WithDate"), rptSharesPortfolioRep_WithDateDataTable)
        If (Not (Me.tablerptSharesPortfolioRep_WithDate) Is Nothing) Then
            Me.tablerptSharesPortfolioRep_WithDate.InitVars()
        End If
        Me.tablerptShareRep = CType(Me.Tables("rptShareRep"), rptShareRepDataTable)
        If (Not (Me.tablerptShareRep) Is Nothing) Then
            Me.tablerptShareRep.InitVars()
        End If
        Me.tablerptBondRep = CType(Me.Tables("rptBondRep"), rptBondRepDataTable)
        If (Not (Me.tablerptBondRep) Is Nothing) Then
            Me.tablerptBondRep.InitVars()
        End If
        Me.tablerptFundsPortfolioRep_WithDate = CType(Me.Tables("rptFundsPortfolioRep_WithDate"), rptFundsPortfolioRep_WithDateDataTable)
        If (Not (Me.tablerptFundsPortfolioRep_WithDate) Is Nothing) Then
            Me.tablerptFundsPortfolioRep_WithDate.InitVars()
        End If
        Me.tablerptFundRep = CType(Me.Tables("rptFundRep"), rptFundRepDataTable)
        If (Not (Me.tablerptFundRep) Is Nothing) Then
            Me.tablerptFundRep.InitVars()
        End If
        Me.tablerptBondsPortfolioRep_WithDate = CType(Me.Tables("rptBondsPortfolioRep_WithDate"), rptBondsPortfolioRep_WithDateDataTable)
        If (Not (Me.tablerptBondsPortfolioRep_WithDate) Is Nothing) Then
            Me.tablerptBondsPortfolioRep_WithDate.InitVars()
        End If
        Me.tableGetAccountingTransaction1 = CType(Me.Tables("GetAccountingTransaction1"), GetAccountingTransaction1DataTable)
        If (Not (Me.tableGetAccountingTransaction1) Is Nothing) Then
            Me.tableGetAccountingTransaction1.InitVars()
        End If
        Me.tableStatementOfAccounts = CType(Me.Tables("StatementOfAccounts"), StatementOfAccountsDataTable)
        If (Not (Me.tableStatementOfAccounts) Is Nothing) Then
            Me.tableStatementOfAccounts.InitVars()
        End If
        Me.tableGetChartsOfAccounts = CType(Me.Tables("GetChartsOfAccounts"), GetChartsOfAccountsDataTable)
        If (Not (Me.tableGetChartsOfAccounts) Is Nothing) Then
            Me.tableGetChartsOfAccounts.InitVars()
        End If
        Me.tableaccLevelDigits = CType(Me.Tables("accLevelDigits"), accLevelDigitsDataTable)
        If (Not (Me.tableaccLevelDigits) Is Nothing) Then
            Me.tableaccLevelDigits.InitVars()
        End If
        Me.tablecmnCurrencies = CType(Me.Tables("cmnCurrencies"), cmnCurrenciesDataTable)
        If (Not (Me.tablecmnCurrencies) Is Nothing) Then
            Me.tablecmnCurrencies.InitVars()
        End If
        Me.tableTrialBalance = CType(Me.Tables("TrialBalance"), TrialBalanceDataTable)
        If (Not (Me.tableTrialBalance) Is Nothing) Then
            Me.tableTrialBalance.InitVars()
        End If
        Me.tablerptSharesOnBrokerSchema = CType(Me.Tables("rptSharesOnBrokerSchema"), rptSharesOnBrokerSchemaDataTable)
        If (Not (Me.tablerptSharesOnBrokerSchema) Is Nothing) Then
            Me.tablerptSharesOnBrokerSchema.InitVars()
        End If
        Me.tableprtPortfolios = CType(Me.Tables("prtPortfolios"), prtPortfoliosDataTable)
        If (Not (Me.tableprtPortfolios) Is Nothing) Then
            Me.tableprtPortfolios.InitVars()
        End If
        Me.tablecmnSecurities = CType(Me.Tables("cmnSecurities"), cmnSecuritiesDataTable)
        If (Not (Me.tablecmnSecurities) Is Nothing) Then
            Me.tablecmnSecurities.InitVars()
        End If
        Me.tablerptBrokerPortfolioSchema = CType(Me.Tables("rptBrokerPortfolioSchema"), rptBrokerPortfolioSchemaDataTable)
        If (Not (Me.tablerptBrokerPortfolioSchema) Is Nothing) Then
            Me.tablerptBrokerPortfolioSchema.InitVars()
        End If
        Me.tablerptGeographicalDistribution = CType(Me.Tables("rptGeographicalDistribution"), rptGeographicalDistributionDataTable)
        If (Not (Me.tablerptGeographicalDistribution) Is Nothing) Then
            Me.tablerptGeographicalDistribution.InitVars()
        End If
        Me.tablerptBondsOnBrokerSchema = CType(Me.Tables("rptBondsOnBrokerSchema"), rptBondsOnBrokerSchemaDataTable)
        If (Not (Me.tablerptBondsOnBrokerSchema) Is Nothing) Then
            Me.tablerptBondsOnBrokerSchema.InitVars()
        End If
        Me.tablerptFundsOnBrokerSchema = CType(Me.Tables("rptFundsOnBrokerSchema"), rptFundsOnBrokerSchemaDataTable)
        If (Not (Me.tablerptFundsOnBrokerSchema) Is Nothing) Then
            Me.tablerptFundsOnBrokerSchema.InitVars()
        End If
        Me.tablecmnBrokers = CType(Me.Tables("cmnBrokers"), cmnBrokersDataTable)
        If (Not (Me.tablecmnBrokers) Is Nothing) Then
            Me.tablecmnBrokers.InitVars()
        End If
        Me.tablecmnBonds = CType(Me.Tables("cmnBonds"), cmnBondsDataTable)
        If (Not (Me.tablecmnBonds) Is Nothing) Then
            Me.tablecmnBonds.InitVars()
        End If
        Me.tablerptBondsBrokerPortfolioSchema = CType(Me.Tables("rptBondsBrokerPortfolioSchema"), rptBondsBrokerPortfolioSchemaDataTable)
        If (Not (Me.tablerptBondsBrokerPortfolioSchema) Is Nothing) Then
            Me.tablerptBondsBrokerPortfolioSchema.InitVars()
        End If
        Me.tablerptFundsBrokerPortfolioSchema = CType(Me.Tables("rptFundsBrokerPortfolioSchema"), rptFundsBrokerPortfolioSchemaDataTable)
        If (Not (Me.tablerptFundsBrokerPortfolioSchema) Is Nothing) Then
            Me.tablerptFundsBrokerPortfolioSchema.InitVars()
        End If
        Me.tablerptInvestmentDistributionByRegion = CType(Me.Tables("rptInvestmentDistributionByRegion"), rptInvestmentDistributionByRegionDataTable)
        If (Not (Me.tablerptInvestmentDistributionByRegion) Is Nothing) Then
            Me.tablerptInvestmentDistributionByRegion.InitVars()
        End If
        Me.tablerptInvestmentDistributionBySector = CType(Me.Tables("rptInvestmentDistributionBySector"), rptInvestmentDistributionBySectorDataTable)
        If (Not (Me.tablerptInvestmentDistributionBySector) Is Nothing) Then
            Me.tablerptInvestmentDistributionBySector.InitVars()
        End If
        Me.tablerptPortfolioPosition = CType(Me.Tables("rptPortfolioPosition"), rptPortfolioPositionDataTable)
        If (Not (Me.tablerptPortfolioPosition) Is Nothing) Then
            Me.tablerptPortfolioPosition.InitVars()
        End If
        Me.tablerptBankAccounts = CType(Me.Tables("rptBankAccounts"), rptBankAccountsDataTable)
        If (Not (Me.tablerptBankAccounts) Is Nothing) Then
            Me.tablerptBankAccounts.InitVars()
        End If
        Me.tableAccountSummary = CType(Me.Tables("AccountSummary"), AccountSummaryDataTable)
        If (Not (Me.tableAccountSummary) Is Nothing) Then
            Me.tableAccountSummary.InitVars()
        End If
        Me.tablerptMonthlyProfitLossAnalysis = CType(Me.Tables("rptMonthlyProfitLossAnalysis"), rptMonthlyProfitLossAnalysisDataTable)
        If (Not (Me.tablerptMonthlyProfitLossAnalysis) Is Nothing) Then
            Me.tablerptMonthlyProfitLossAnalysis.InitVars()
        End If

        Me.tablerptRevenuesAnalysis = CType(Me.Tables("rptRevenuesAnalysis"), rptRevenuesAnalysisDataTable)
        If (Not (Me.tablerptRevenuesAnalysis) Is Nothing) Then
            Me.tablerptRevenuesAnalysis.InitVars()
        End If

        Me.tablerptExpensesAnalysis = CType(Me.Tables("rptExpensesAnalysis"), rptExpensesAnalysisDataTable)
        If (Not (Me.tablerptExpensesAnalysis) Is Nothing) Then
            Me.tablerptExpensesAnalysis.InitVars()
        End If

        Me.tableAPAR = CType(Me.Tables("APAR"), APARDataTable)
        If (Not (Me.tableAPAR) Is Nothing) Then
            Me.tableAPAR.InitVars()
        End If
        Me.tableAccessLevels = CType(Me.Tables("AccessLevels"), AccessLevelsDataTable)
        If (Not (Me.tableAccessLevels) Is Nothing) Then
            Me.tableAccessLevels.InitVars()
        End If
        Me.tableUserAccessLevels = CType(Me.Tables("UserAccessLevels"), UserAccessLevelsDataTable)
        If (Not (Me.tableUserAccessLevels) Is Nothing) Then
            Me.tableUserAccessLevels.InitVars()
        End If
        Me.tableGroupAccessLevels = CType(Me.Tables("GroupAccessLevels"), GroupAccessLevelsDataTable)
        If (Not (Me.tableGroupAccessLevels) Is Nothing) Then
            Me.tableGroupAccessLevels.InitVars()
        End If
        Me.tablecmnUserActions = CType(Me.Tables("cmnUserActions"), cmnUserActionsDataTable)
        If (Not (Me.tablecmnUserActions) Is Nothing) Then
            Me.tablecmnUserActions.InitVars()
        End If
        Me.tablecmnSecurityActions = CType(Me.Tables("cmnSecurityActions"), cmnSecurityActionsDataTable)
        If (Not (Me.tablecmnSecurityActions) Is Nothing) Then
            Me.tablecmnSecurityActions.InitVars()
        End If
        Me.tablecmnLoginTrials = CType(Me.Tables("cmnLoginTrials"), cmnLoginTrialsDataTable)
        If (Not (Me.tablecmnLoginTrials) Is Nothing) Then
            Me.tablecmnLoginTrials.InitVars()
        End If
    End Sub

End Class
