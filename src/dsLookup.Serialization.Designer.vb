Partial Public Class dsLookup
    Inherits Global.System.Data.DataSet
    
    <Global.System.ComponentModel.BrowsableAttribute(False),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnUsers_L() As cmnUsers_LDataTable
        Get
            Return Me.tablecmnUsers_L
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(False),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnAdvancedSecurityValues() As cmnAdvancedSecurityValuesDataTable
        Get
            Return Me.tablecmnAdvancedSecurityValues
        End Get
    End Property
    
    <Global.System.ComponentModel.BrowsableAttribute(False),  _
     Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnAdvancedSecurityTypes() As cmnAdvancedSecurityTypesDataTable
        Get
            Return Me.tablecmnAdvancedSecurityTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.BrowsableAttribute(False)>  _
    Public ReadOnly Property cmnUsers() As cmnUsersDataTable
        Get
            Return Me.tablecmnUsers
        End Get
    End Property
    
    Public Overrides Function Clone() As Global.System.Data.DataSet
        Dim cln As dsLookup = CType(MyBase.Clone,dsLookup)
        cln.InitVars
        Return cln
    End Function
    
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return False
    End Function
    
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function
    
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        Me.Reset
        Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
        ds.ReadXml(reader)
        If (Not (ds.Tables("SelectVoucherTypes")) Is Nothing) Then
            Me.Tables.Add(New SelectVoucherTypesDataTable(ds.Tables("SelectVoucherTypes")))
        End If
        If (Not (ds.Tables("accNodes")) Is Nothing) Then
            Me.Tables.Add(New accNodesDataTable(ds.Tables("accNodes")))
        End If
        If (Not (ds.Tables("accNodes14")) Is Nothing) Then
            Me.Tables.Add(New accNodes14DataTable(ds.Tables("accNodes14")))
        End If
        If (Not (ds.Tables("accNodes15")) Is Nothing) Then
            Me.Tables.Add(New accNodes15DataTable(ds.Tables("accNodes15")))
        End If
        If (Not (ds.Tables("accNodes16")) Is Nothing) Then
            Me.Tables.Add(New accNodes16DataTable(ds.Tables("accNodes16")))
        End If
        If (Not (ds.Tables("accNodes13")) Is Nothing) Then
            Me.Tables.Add(New accNodes13DataTable(ds.Tables("accNodes13")))
        End If
        If (Not (ds.Tables("accNodes12")) Is Nothing) Then
            Me.Tables.Add(New accNodes12DataTable(ds.Tables("accNodes12")))
        End If
        If (Not (ds.Tables("accNodes11")) Is Nothing) Then
            Me.Tables.Add(New accNodes11DataTable(ds.Tables("accNodes11")))
        End If
        If (Not (ds.Tables("accNodes10")) Is Nothing) Then
            Me.Tables.Add(New accNodes10DataTable(ds.Tables("accNodes10")))
        End If
        If (Not (ds.Tables("accNodes6")) Is Nothing) Then
            Me.Tables.Add(New accNodes6DataTable(ds.Tables("accNodes6")))
        End If
        If (Not (ds.Tables("accNodes7")) Is Nothing) Then
            Me.Tables.Add(New accNodes7DataTable(ds.Tables("accNodes7")))
        End If
        If (Not (ds.Tables("accNodes8")) Is Nothing) Then
            Me.Tables.Add(New accNodes8DataTable(ds.Tables("accNodes8")))
        End If
        If (Not (ds.Tables("accNodes9")) Is Nothing) Then
            Me.Tables.Add(New accNodes9DataTable(ds.Tables("accNodes9")))
        End If
        If (Not (ds.Tables("accNodes5")) Is Nothing) Then
            Me.Tables.Add(New accNodes5DataTable(ds.Tables("accNodes5")))
        End If
        If (Not (ds.Tables("accNodes3")) Is Nothing) Then
            Me.Tables.Add(New accNodes3DataTable(ds.Tables("accNodes3")))
        End If
        If (Not (ds.Tables("accNodes1")) Is Nothing) Then
            Me.Tables.Add(New accNodes1DataTable(ds.Tables("accNodes1")))
        End If
        If (Not (ds.Tables("accNodes4")) Is Nothing) Then
            Me.Tables.Add(New accNodes4DataTable(ds.Tables("accNodes4")))
        End If
        If (Not (ds.Tables("accNodes2")) Is Nothing) Then
            Me.Tables.Add(New accNodes2DataTable(ds.Tables("accNodes2")))
        End If
        If (Not (ds.Tables("prtInvestmentTypes1")) Is Nothing) Then
            Me.Tables.Add(New prtInvestmentTypes1DataTable(ds.Tables("prtInvestmentTypes1")))
        End If
        If (Not (ds.Tables("prtInvestmentTypes2")) Is Nothing) Then
            Me.Tables.Add(New prtInvestmentTypes2DataTable(ds.Tables("prtInvestmentTypes2")))
        End If
        If (Not (ds.Tables("cmnRegions")) Is Nothing) Then
            Me.Tables.Add(New cmnRegionsDataTable(ds.Tables("cmnRegions")))
        End If
        If (Not (ds.Tables("prtPortfolioTamplates")) Is Nothing) Then
            Me.Tables.Add(New prtPortfolioTamplatesDataTable(ds.Tables("prtPortfolioTamplates")))
        End If
        If (Not (ds.Tables("prtMarkets")) Is Nothing) Then
            Me.Tables.Add(New prtMarketsDataTable(ds.Tables("prtMarkets")))
        End If
        If (Not (ds.Tables("prtSectors")) Is Nothing) Then
            Me.Tables.Add(New prtSectorsDataTable(ds.Tables("prtSectors")))
        End If
        If (Not (ds.Tables("prtSubSectors")) Is Nothing) Then
            Me.Tables.Add(New prtSubSectorsDataTable(ds.Tables("prtSubSectors")))
        End If
        If (Not (ds.Tables("cmnTransactionTypes")) Is Nothing) Then
            Me.Tables.Add(New cmnTransactionTypesDataTable(ds.Tables("cmnTransactionTypes")))
        End If
        If (Not (ds.Tables("cmnFundTransTypes")) Is Nothing) Then
            Me.Tables.Add(New cmnFundTransTypesDataTable(ds.Tables("cmnFundTransTypes")))
        End If
        If (Not (ds.Tables("prtAssetTypes")) Is Nothing) Then
            Me.Tables.Add(New prtAssetTypesDataTable(ds.Tables("prtAssetTypes")))
        End If
        If (Not (ds.Tables("accVoucherTypes")) Is Nothing) Then
            Me.Tables.Add(New accVoucherTypesDataTable(ds.Tables("accVoucherTypes")))
        End If
        If (Not (ds.Tables("cmnSecurities")) Is Nothing) Then
            Me.Tables.Add(New cmnSecuritiesDataTable(ds.Tables("cmnSecurities")))
        End If
        If (Not (ds.Tables("prtPortfolioTypes")) Is Nothing) Then
            Me.Tables.Add(New prtPortfolioTypesDataTable(ds.Tables("prtPortfolioTypes")))
        End If
        If (Not (ds.Tables("cmnBrokers")) Is Nothing) Then
            Me.Tables.Add(New cmnBrokersDataTable(ds.Tables("cmnBrokers")))
        End If
        If (Not (ds.Tables("cmnBonds")) Is Nothing) Then
            Me.Tables.Add(New cmnBondsDataTable(ds.Tables("cmnBonds")))
        End If
        If (Not (ds.Tables("cmnMarketClassification")) Is Nothing) Then
            Me.Tables.Add(New cmnMarketClassificationDataTable(ds.Tables("cmnMarketClassification")))
        End If
        If (Not (ds.Tables("cmnFunds")) Is Nothing) Then
            Me.Tables.Add(New cmnFundsDataTable(ds.Tables("cmnFunds")))
        End If
        If (Not (ds.Tables("prtPortfolios")) Is Nothing) Then
            Me.Tables.Add(New prtPortfoliosDataTable(ds.Tables("prtPortfolios")))
        End If
        If (Not (ds.Tables("cmnBankAccountTypes")) Is Nothing) Then
            Me.Tables.Add(New cmnBankAccountTypesDataTable(ds.Tables("cmnBankAccountTypes")))
        End If
        If (Not (ds.Tables("cmnCountries")) Is Nothing) Then
            Me.Tables.Add(New cmnCountriesDataTable(ds.Tables("cmnCountries")))
        End If
        If (Not (ds.Tables("cmnCurrencies")) Is Nothing) Then
            Me.Tables.Add(New cmnCurrenciesDataTable(ds.Tables("cmnCurrencies")))
        End If
        If (Not (ds.Tables("prtInvestmentTypes")) Is Nothing) Then
            Me.Tables.Add(New prtInvestmentTypesDataTable(ds.Tables("prtInvestmentTypes")))
        End If
        If (Not (ds.Tables("accBanks")) Is Nothing) Then
            Me.Tables.Add(New accBanksDataTable(ds.Tables("accBanks")))
        End If
        If (Not (ds.Tables("accAPARSetup")) Is Nothing) Then
            Me.Tables.Add(New accAPARSetupDataTable(ds.Tables("accAPARSetup")))
        End If
        If (Not (ds.Tables("AllVoucherTypes")) Is Nothing) Then
            Me.Tables.Add(New AllVoucherTypesDataTable(ds.Tables("AllVoucherTypes")))
        End If
        If (Not (ds.Tables("accAPARClassification")) Is Nothing) Then
            Me.Tables.Add(New accAPARClassificationDataTable(ds.Tables("accAPARClassification")))
        End If
        If (Not (ds.Tables("cmnUserGroups")) Is Nothing) Then
            Me.Tables.Add(New cmnUserGroupsDataTable(ds.Tables("cmnUserGroups")))
        End If
        If (Not (ds.Tables("logReports")) Is Nothing) Then
            Me.Tables.Add(New logReportsDataTable(ds.Tables("logReports")))
        End If
        If (Not (ds.Tables("cmnSystems")) Is Nothing) Then
            Me.Tables.Add(New cmnSystemsDataTable(ds.Tables("cmnSystems")))
        End If
        If (Not (ds.Tables("cmnAccessLevels")) Is Nothing) Then
            Me.Tables.Add(New cmnAccessLevelsDataTable(ds.Tables("cmnAccessLevels")))
        End If
        If (Not (ds.Tables("cmnCompanyBranches")) Is Nothing) Then
            Me.Tables.Add(New cmnCompanyBranchesDataTable(ds.Tables("cmnCompanyBranches")))
        End If
        If (Not (ds.Tables("cmnUsers_L")) Is Nothing) Then
            Me.Tables.Add(New cmnUsers_LDataTable(ds.Tables("cmnUsers_L")))
        End If
        If (Not (ds.Tables("cmnAdvancedSecurityValues")) Is Nothing) Then
            Me.Tables.Add(New cmnAdvancedSecurityValuesDataTable(ds.Tables("cmnAdvancedSecurityValues")))
        End If
        If (Not (ds.Tables("cmnAdvancedSecurityTypes")) Is Nothing) Then
            Me.Tables.Add(New cmnAdvancedSecurityTypesDataTable(ds.Tables("cmnAdvancedSecurityTypes")))
        End If
        If (Not (ds.Tables("cmnUsers")) Is Nothing) Then
            Me.Tables.Add(New cmnUsersDataTable(ds.Tables("cmnUsers")))
        End If
        Me.DataSetName = ds.DataSetName
        Me.Prefix = ds.Prefix
        Me.Namespace = ds.Namespace
        Me.Locale = ds.Locale
        Me.CaseSensitive = ds.CaseSensitive
        Me.EnforceConstraints = ds.EnforceConstraints
        Me.Merge(ds, False, System.Data.MissingSchemaAction.Add)
        Me.InitVars
    End Sub
    
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    Friend Overloads Sub InitVars()
        Me.tableSelectVoucherTypes = CType(Me.Tables("SelectVoucherTypes"),SelectVoucherTypesDataTable)
        If (Not (Me.tableSelectVoucherTypes) Is Nothing) Then
            Me.tableSelectVoucherTypes.InitVars
        End If
        Me.tableaccNodes = CType(Me.Tables("accNodes"),accNodesDataTable)
        If (Not (Me.tableaccNodes) Is Nothing) Then
            Me.tableaccNodes.InitVars
        End If
        Me.tableaccNodes14 = CType(Me.Tables("accNodes14"),accNodes14DataTable)
        If (Not (Me.tableaccNodes14) Is Nothing) Then
            Me.tableaccNodes14.InitVars
        End If
        Me.tableaccNodes15 = CType(Me.Tables("accNodes15"),accNodes15DataTable)
        If (Not (Me.tableaccNodes15) Is Nothing) Then
            Me.tableaccNodes15.InitVars
        End If
        Me.tableaccNodes16 = CType(Me.Tables("accNodes16"),accNodes16DataTable)
        If (Not (Me.tableaccNodes16) Is Nothing) Then
            Me.tableaccNodes16.InitVars
        End If
        Me.tableaccNodes13 = CType(Me.Tables("accNodes13"),accNodes13DataTable)
        If (Not (Me.tableaccNodes13) Is Nothing) Then
            Me.tableaccNodes13.InitVars
        End If
        Me.tableaccNodes12 = CType(Me.Tables("accNodes12"),accNodes12DataTable)
        If (Not (Me.tableaccNodes12) Is Nothing) Then
            Me.tableaccNodes12.InitVars
        End If
        Me.tableaccNodes11 = CType(Me.Tables("accNodes11"),accNodes11DataTable)
        If (Not (Me.tableaccNodes11) Is Nothing) Then
            Me.tableaccNodes11.InitVars
        End If
        Me.tableaccNodes10 = CType(Me.Tables("accNodes10"),accNodes10DataTable)
        If (Not (Me.tableaccNodes10) Is Nothing) Then
            Me.tableaccNodes10.InitVars
        End If
        Me.tableaccNodes6 = CType(Me.Tables("accNodes6"),accNodes6DataTable)
        If (Not (Me.tableaccNodes6) Is Nothing) Then
            Me.tableaccNodes6.InitVars
        End If
        Me.tableaccNodes7 = CType(Me.Tables("accNodes7"),accNodes7DataTable)
        If (Not (Me.tableaccNodes7) Is Nothing) Then
            Me.tableaccNodes7.InitVars
        End If
        Me.tableaccNodes8 = CType(Me.Tables("accNodes8"),accNodes8DataTable)
        If (Not (Me.tableaccNodes8) Is Nothing) Then
            Me.tableaccNodes8.InitVars
        End If
        Me.tableaccNodes9 = CType(Me.Tables("accNodes9"),accNodes9DataTable)
        If (Not (Me.tableaccNodes9) Is Nothing) Then
            Me.tableaccNodes9.InitVars
        End If
        Me.tableaccNodes5 = CType(Me.Tables("accNodes5"),accNodes5DataTable)
        If (Not (Me.tableaccNodes5) Is Nothing) Then
            Me.tableaccNodes5.InitVars
        End If
        Me.tableaccNodes3 = CType(Me.Tables("accNodes3"),accNodes3DataTable)
        If (Not (Me.tableaccNodes3) Is Nothing) Then
            Me.tableaccNodes3.InitVars
        End If
        Me.tableaccNodes1 = CType(Me.Tables("accNodes1"),accNodes1DataTable)
        If (Not (Me.tableaccNodes1) Is Nothing) Then
            Me.tableaccNodes1.InitVars
        End If
        Me.tableaccNodes4 = CType(Me.Tables("accNodes4"),accNodes4DataTable)
        If (Not (Me.tableaccNodes4) Is Nothing) Then
            Me.tableaccNodes4.InitVars
        End If
        Me.tableaccNodes2 = CType(Me.Tables("accNodes2"),accNodes2DataTable)
        If (Not (Me.tableaccNodes2) Is Nothing) Then
            Me.tableaccNodes2.InitVars
        End If
        Me.tableprtInvestmentTypes1 = CType(Me.Tables("prtInvestmentTypes1"),prtInvestmentTypes1DataTable)
        If (Not (Me.tableprtInvestmentTypes1) Is Nothing) Then
            Me.tableprtInvestmentTypes1.InitVars
        End If
        Me.tableprtInvestmentTypes2 = CType(Me.Tables("prtInvestmentTypes2"),prtInvestmentTypes2DataTable)
        If (Not (Me.tableprtInvestmentTypes2) Is Nothing) Then
            Me.tableprtInvestmentTypes2.InitVars
        End If
        Me.tablecmnRegions = CType(Me.Tables("cmnRegions"),cmnRegionsDataTable)
        If (Not (Me.tablecmnRegions) Is Nothing) Then
            Me.tablecmnRegions.InitVars
        End If
        Me.tableprtPortfolioTamplates = CType(Me.Tables("prtPortfolioTamplates"),prtPortfolioTamplatesDataTable)
        If (Not (Me.tableprtPortfolioTamplates) Is Nothing) Then
            Me.tableprtPortfolioTamplates.InitVars
        End If
        Me.tableprtMarkets = CType(Me.Tables("prtMarkets"),prtMarketsDataTable)
        If (Not (Me.tableprtMarkets) Is Nothing) Then
            Me.tableprtMarkets.InitVars
        End If
        Me.tableprtSectors = CType(Me.Tables("prtSectors"),prtSectorsDataTable)
        If (Not (Me.tableprtSectors) Is Nothing) Then
            Me.tableprtSectors.InitVars
        End If
        Me.tableprtSubSectors = CType(Me.Tables("prtSubSectors"),prtSubSectorsDataTable)
        If (Not (Me.tableprtSubSectors) Is Nothing) Then
            Me.tableprtSubSectors.InitVars
        End If
        Me.tablecmnTransactionTypes = CType(Me.Tables("cmnTransactionTypes"),cmnTransactionTypesDataTable)
        If (Not (Me.tablecmnTransactionTypes) Is Nothing) Then
            Me.tablecmnTransactionTypes.InitVars
        End If
        Me.tablecmnFundTransTypes = CType(Me.Tables("cmnFundTransTypes"),cmnFundTransTypesDataTable)
        If (Not (Me.tablecmnFundTransTypes) Is Nothing) Then
            Me.tablecmnFundTransTypes.InitVars
        End If
        Me.tableprtAssetTypes = CType(Me.Tables("prtAssetTypes"),prtAssetTypesDataTable)
        If (Not (Me.tableprtAssetTypes) Is Nothing) Then
            Me.tableprtAssetTypes.InitVars
        End If
        Me.tableaccVoucherTypes = CType(Me.Tables("accVoucherTypes"),accVoucherTypesDataTable)
        If (Not (Me.tableaccVoucherTypes) Is Nothing) Then
            Me.tableaccVoucherTypes.InitVars
        End If
        Me.tablecmnSecurities = CType(Me.Tables("cmnSecurities"),cmnSecuritiesDataTable)
        If (Not (Me.tablecmnSecurities) Is Nothing) Then
            Me.tablecmnSecurities.InitVars
        End If
        Me.tableprtPortfolioTypes = CType(Me.Tables("prtPortfolioTypes"),prtPortfolioTypesDataTable)
        If (Not (Me.tableprtPortfolioTypes) Is Nothing) Then
            Me.tableprtPortfolioTypes.InitVars
        End If
        Me.tablecmnBrokers = CType(Me.Tables("cmnBrokers"),cmnBrokersDataTable)
        If (Not (Me.tablecmnBrokers) Is Nothing) Then
            Me.tablecmnBrokers.InitVars
        End If
        Me.tablecmnBonds = CType(Me.Tables("cmnBonds"),cmnBondsDataTable)
        If (Not (Me.tablecmnBonds) Is Nothing) Then
            Me.tablecmnBonds.InitVars
        End If
        Me.tablecmnMarketClassification = CType(Me.Tables("cmnMarketClassification"),cmnMarketClassificationDataTable)
        If (Not (Me.tablecmnMarketClassification) Is Nothing) Then
            Me.tablecmnMarketClassification.InitVars
        End If
        Me.tablecmnFunds = CType(Me.Tables("cmnFunds"),cmnFundsDataTable)
        If (Not (Me.tablecmnFunds) Is Nothing) Then
            Me.tablecmnFunds.InitVars
        End If
        Me.tableprtPortfolios = CType(Me.Tables("prtPortfolios"),prtPortfoliosDataTable)
        If (Not (Me.tableprtPortfolios) Is Nothing) Then
            Me.tableprtPortfolios.InitVars
        End If
        Me.tablecmnBankAccountTypes = CType(Me.Tables("cmnBankAccountTypes"),cmnBankAccountTypesDataTable)
        If (Not (Me.tablecmnBankAccountTypes) Is Nothing) Then
            Me.tablecmnBankAccountTypes.InitVars
        End If
        Me.tablecmnCountries = CType(Me.Tables("cmnCountries"),cmnCountriesDataTable)
        If (Not (Me.tablecmnCountries) Is Nothing) Then
            Me.tablecmnCountries.InitVars
        End If
        Me.tablecmnCurrencies = CType(Me.Tables("cmnCurrencies"),cmnCurrenciesDataTable)
        If (Not (Me.tablecmnCurrencies) Is Nothing) Then
            Me.tablecmnCurrencies.InitVars
        End If
        Me.tableprtInvestmentTypes = CType(Me.Tables("prtInvestmentTypes"),prtInvestmentTypesDataTable)
        If (Not (Me.tableprtInvestmentTypes) Is Nothing) Then
            Me.tableprtInvestmentTypes.InitVars
        End If
        Me.tableaccBanks = CType(Me.Tables("accBanks"),accBanksDataTable)
        If (Not (Me.tableaccBanks) Is Nothing) Then
            Me.tableaccBanks.InitVars
        End If
        Me.tableaccAPARSetup = CType(Me.Tables("accAPARSetup"),accAPARSetupDataTable)
        If (Not (Me.tableaccAPARSetup) Is Nothing) Then
            Me.tableaccAPARSetup.InitVars
        End If
        Me.tableAllVoucherTypes = CType(Me.Tables("AllVoucherTypes"),AllVoucherTypesDataTable)
        If (Not (Me.tableAllVoucherTypes) Is Nothing) Then
            Me.tableAllVoucherTypes.InitVars
        End If
        Me.tableaccAPARClassification = CType(Me.Tables("accAPARClassification"),accAPARClassificationDataTable)
        If (Not (Me.tableaccAPARClassification) Is Nothing) Then
            Me.tableaccAPARClassification.InitVars
        End If
        Me.tablecmnUserGroups = CType(Me.Tables("cmnUserGroups"),cmnUserGroupsDataTable)
        If (Not (Me.tablecmnUserGroups) Is Nothing) Then
            Me.tablecmnUserGroups.InitVars
        End If
        Me.tablelogReports = CType(Me.Tables("logReports"),logReportsDataTable)
        If (Not (Me.tablelogReports) Is Nothing) Then
            Me.tablelogReports.InitVars
        End If
        Me.tablecmnSystems = CType(Me.Tables("cmnSystems"),cmnSystemsDataTable)
        If (Not (Me.tablecmnSystems) Is Nothing) Then
            Me.tablecmnSystems.InitVars
        End If
        Me.tablecmnAccessLevels = CType(Me.Tables("cmnAccessLevels"),cmnAccessLevelsDataTable)
        If (Not (Me.tablecmnAccessLevels) Is Nothing) Then
            Me.tablecmnAccessLevels.InitVars
        End If
        Me.tablecmnCompanyBranches = CType(Me.Tables("cmnCompanyBranches"),cmnCompanyBranchesDataTable)
        If (Not (Me.tablecmnCompanyBranches) Is Nothing) Then
            Me.tablecmnCompanyBranches.InitVars
        End If
        Me.tablecmnUsers_L = CType(Me.Tables("cmnUsers_L"),cmnUsers_LDataTable)
        If (Not (Me.tablecmnUsers_L) Is Nothing) Then
            Me.tablecmnUsers_L.InitVars
        End If
        Me.tablecmnAdvancedSecurityValues = CType(Me.Tables("cmnAdvancedSecurityValues"),cmnAdvancedSecurityValuesDataTable)
        If (Not (Me.tablecmnAdvancedSecurityValues) Is Nothing) Then
            Me.tablecmnAdvancedSecurityValues.InitVars
        End If
        Me.tablecmnAdvancedSecurityTypes = CType(Me.Tables("cmnAdvancedSecurityTypes"),cmnAdvancedSecurityTypesDataTable)
        If (Not (Me.tablecmnAdvancedSecurityTypes) Is Nothing) Then
            Me.tablecmnAdvancedSecurityTypes.InitVars
        End If
        Me.tablecmnUsers = CType(Me.Tables("cmnUsers"),cmnUsersDataTable)
        If (Not (Me.tablecmnUsers) Is Nothing) Then
            Me.tablecmnUsers.InitVars
        End If
    End Sub
    
End Class
