Option Strict Off
Option Explicit On

<Global.System.Serializable(),  _
 Global.System.ComponentModel.ToolboxItem(true),  _
 Global.System.Diagnostics.DebuggerStepThrough(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class dsLookup
    Inherits Global.System.Data.DataSet
    
    Private tableSelectVoucherTypes As SelectVoucherTypesDataTable
    
    Private tableaccNodes As accNodesDataTable
    
    Private tableaccNodes14 As accNodes14DataTable
    
    Private tableaccNodes15 As accNodes15DataTable
    
    Private tableaccNodes16 As accNodes16DataTable
    
    Private tableaccNodes13 As accNodes13DataTable
    
    Private tableaccNodes12 As accNodes12DataTable
    
    Private tableaccNodes11 As accNodes11DataTable
    
    Private tableaccNodes10 As accNodes10DataTable
    
    Private tableaccNodes6 As accNodes6DataTable
    
    Private tableaccNodes7 As accNodes7DataTable
    
    Private tableaccNodes8 As accNodes8DataTable
    
    Private tableaccNodes9 As accNodes9DataTable
    
    Private tableaccNodes5 As accNodes5DataTable
    
    Private tableaccNodes3 As accNodes3DataTable
    
    Private tableaccNodes1 As accNodes1DataTable
    
    Private tableaccNodes4 As accNodes4DataTable
    
    Private tableaccNodes2 As accNodes2DataTable
    
    Private tableprtInvestmentTypes1 As prtInvestmentTypes1DataTable
    
    Private tableprtInvestmentTypes2 As prtInvestmentTypes2DataTable
    
    Private tablecmnRegions As cmnRegionsDataTable
    
    Private tableprtPortfolioTamplates As prtPortfolioTamplatesDataTable
    
    Private tableprtMarkets As prtMarketsDataTable
    
    Private tableprtSectors As prtSectorsDataTable
    
    Private tableprtSubSectors As prtSubSectorsDataTable
    
    Private tablecmnTransactionTypes As cmnTransactionTypesDataTable
    
    Private tablecmnFundTransTypes As cmnFundTransTypesDataTable
    
    Private tableprtAssetTypes As prtAssetTypesDataTable
    
    Private tableaccVoucherTypes As accVoucherTypesDataTable
    
    Private tablecmnSecurities As cmnSecuritiesDataTable
    
    Private tableprtPortfolioTypes As prtPortfolioTypesDataTable
    
    Private tablecmnBrokers As cmnBrokersDataTable
    
    Private tablecmnBonds As cmnBondsDataTable
    
    Private tablecmnMarketClassification As cmnMarketClassificationDataTable
    
    Private tablecmnFunds As cmnFundsDataTable
    
    Private tableprtPortfolios As prtPortfoliosDataTable
    
    Private tablecmnBankAccountTypes As cmnBankAccountTypesDataTable
    
    Private tablecmnCountries As cmnCountriesDataTable
    
    Private tablecmnCurrencies As cmnCurrenciesDataTable
    
    Private tableprtInvestmentTypes As prtInvestmentTypesDataTable
    
    Private tableaccBanks As accBanksDataTable
    
    Private tableaccAPARSetup As accAPARSetupDataTable
    
    Private tableAllVoucherTypes As AllVoucherTypesDataTable
    
    Private tableaccAPARClassification As accAPARClassificationDataTable
    
    Private tablecmnUserGroups As cmnUserGroupsDataTable
    
    Private tablelogReports As logReportsDataTable
    
    Private tablecmnSystems As cmnSystemsDataTable
    
    Private tablecmnAccessLevels As cmnAccessLevelsDataTable
    
    Private tablecmnCompanyBranches As cmnCompanyBranchesDataTable
    
    Private tablecmnUsers_L As cmnUsers_LDataTable
    
    Private tablecmnAdvancedSecurityValues As cmnAdvancedSecurityValuesDataTable
    
    Private tablecmnAdvancedSecurityTypes As cmnAdvancedSecurityTypesDataTable
    
    Private tablecmnUsers As cmnUsersDataTable
    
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
            Dim ds As Global.System.Data.DataSet = New Global.System.Data.DataSet
            ds.ReadXmlSchema(New Global.System.Xml.XmlTextReader(New Global.System.IO.StringReader(strSchema)))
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
            Me.Merge(ds, False, Global.System.Data.MissingSchemaAction.Add)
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
    Public ReadOnly Property SelectVoucherTypes() As SelectVoucherTypesDataTable
        Get
            Return Me.tableSelectVoucherTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes() As accNodesDataTable
        Get
            Return Me.tableaccNodes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes14() As accNodes14DataTable
        Get
            Return Me.tableaccNodes14
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes15() As accNodes15DataTable
        Get
            Return Me.tableaccNodes15
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes16() As accNodes16DataTable
        Get
            Return Me.tableaccNodes16
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes13() As accNodes13DataTable
        Get
            Return Me.tableaccNodes13
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes12() As accNodes12DataTable
        Get
            Return Me.tableaccNodes12
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes11() As accNodes11DataTable
        Get
            Return Me.tableaccNodes11
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes10() As accNodes10DataTable
        Get
            Return Me.tableaccNodes10
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes6() As accNodes6DataTable
        Get
            Return Me.tableaccNodes6
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes7() As accNodes7DataTable
        Get
            Return Me.tableaccNodes7
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes8() As accNodes8DataTable
        Get
            Return Me.tableaccNodes8
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes9() As accNodes9DataTable
        Get
            Return Me.tableaccNodes9
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes5() As accNodes5DataTable
        Get
            Return Me.tableaccNodes5
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes3() As accNodes3DataTable
        Get
            Return Me.tableaccNodes3
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes1() As accNodes1DataTable
        Get
            Return Me.tableaccNodes1
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes4() As accNodes4DataTable
        Get
            Return Me.tableaccNodes4
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accNodes2() As accNodes2DataTable
        Get
            Return Me.tableaccNodes2
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtInvestmentTypes1() As prtInvestmentTypes1DataTable
        Get
            Return Me.tableprtInvestmentTypes1
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtInvestmentTypes2() As prtInvestmentTypes2DataTable
        Get
            Return Me.tableprtInvestmentTypes2
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnRegions() As cmnRegionsDataTable
        Get
            Return Me.tablecmnRegions
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtPortfolioTamplates() As prtPortfolioTamplatesDataTable
        Get
            Return Me.tableprtPortfolioTamplates
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtMarkets() As prtMarketsDataTable
        Get
            Return Me.tableprtMarkets
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtSectors() As prtSectorsDataTable
        Get
            Return Me.tableprtSectors
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtSubSectors() As prtSubSectorsDataTable
        Get
            Return Me.tableprtSubSectors
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnTransactionTypes() As cmnTransactionTypesDataTable
        Get
            Return Me.tablecmnTransactionTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnFundTransTypes() As cmnFundTransTypesDataTable
        Get
            Return Me.tablecmnFundTransTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property prtAssetTypes() As prtAssetTypesDataTable
        Get
            Return Me.tableprtAssetTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accVoucherTypes() As accVoucherTypesDataTable
        Get
            Return Me.tableaccVoucherTypes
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
    Public ReadOnly Property prtPortfolioTypes() As prtPortfolioTypesDataTable
        Get
            Return Me.tableprtPortfolioTypes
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
    Public ReadOnly Property cmnMarketClassification() As cmnMarketClassificationDataTable
        Get
            Return Me.tablecmnMarketClassification
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnFunds() As cmnFundsDataTable
        Get
            Return Me.tablecmnFunds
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
    Public ReadOnly Property cmnBankAccountTypes() As cmnBankAccountTypesDataTable
        Get
            Return Me.tablecmnBankAccountTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnCountries() As cmnCountriesDataTable
        Get
            Return Me.tablecmnCountries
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
    Public ReadOnly Property prtInvestmentTypes() As prtInvestmentTypesDataTable
        Get
            Return Me.tableprtInvestmentTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accBanks() As accBanksDataTable
        Get
            Return Me.tableaccBanks
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accAPARSetup() As accAPARSetupDataTable
        Get
            Return Me.tableaccAPARSetup
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property AllVoucherTypes() As AllVoucherTypesDataTable
        Get
            Return Me.tableAllVoucherTypes
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property accAPARClassification() As accAPARClassificationDataTable
        Get
            Return Me.tableaccAPARClassification
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnUserGroups() As cmnUserGroupsDataTable
        Get
            Return Me.tablecmnUserGroups
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property logReports() As logReportsDataTable
        Get
            Return Me.tablelogReports
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnSystems() As cmnSystemsDataTable
        Get
            Return Me.tablecmnSystems
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnAccessLevels() As cmnAccessLevelsDataTable
        Get
            Return Me.tablecmnAccessLevels
        End Get
    End Property
    
    <Global.System.ComponentModel.Browsable(false),  _
     Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Content)>  _
    Public ReadOnly Property cmnCompanyBranches() As cmnCompanyBranchesDataTable
        Get
            Return Me.tablecmnCompanyBranches
        End Get
    End Property
    
End Class
