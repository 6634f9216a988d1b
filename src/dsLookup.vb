Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Partial Public Class dsLookup
    Inherits DataSet

    ''' <summary>
    ''' Adds every table, so each typed table property is set before any Fill.
    ''' </summary>
    Private Sub InitClass()
        ' DataSetName becomes the root element name when the DataSet is written as XML.
        Me.DataSetName = "dsLookup"
        ' Fixing the Locale makes sorting, string comparison and expression parsing in these
        ' tables follow en-US rules, whatever the thread culture. Tables added below take this
        ' locale unless they set their own.
        Me.Locale = New System.Globalization.CultureInfo("en-US")
        ' Each typed field is assigned the same object that goes into Tables, so the field and
        ' Tables("SelectVoucherTypes") refer to one table. This one is added at position 0.
        Me.tableSelectVoucherTypes = New SelectVoucherTypesDataTable()
        MyBase.Tables.Add(Me.tableSelectVoucherTypes)
        ' Tables.Add throws DuplicateNameException on a repeated table name. Every name added here
        ' must therefore differ, as accNodes and accNodes14 do.
        Me.tableaccNodes = New accNodesDataTable()
        MyBase.Tables.Add(Me.tableaccNodes)
        Me.tableaccNodes14 = New accNodes14DataTable()
        MyBase.Tables.Add(Me.tableaccNodes14)
        Me.tableaccNodes15 = New accNodes15DataTable()
        MyBase.Tables.Add(Me.tableaccNodes15)
        Me.tableaccNodes16 = New accNodes16DataTable()
        MyBase.Tables.Add(Me.tableaccNodes16)
        Me.tableaccNodes13 = New accNodes13DataTable()
        MyBase.Tables.Add(Me.tableaccNodes13)
        Me.tableaccNodes12 = New accNodes12DataTable()
        MyBase.Tables.Add(Me.tableaccNodes12)
        Me.tableaccNodes11 = New accNodes11DataTable()
        MyBase.Tables.Add(Me.tableaccNodes11)
        Me.tableaccNodes10 = New accNodes10DataTable()
        MyBase.Tables.Add(Me.tableaccNodes10)
        Me.tableaccNodes6 = New accNodes6DataTable()
        MyBase.Tables.Add(Me.tableaccNodes6)
        Me.tableaccNodes7 = New accNodes7DataTable()
        MyBase.Tables.Add(Me.tableaccNodes7)
        Me.tableaccNodes8 = New accNodes8DataTable()
        MyBase.Tables.Add(Me.tableaccNodes8)
        Me.tableaccNodes9 = New accNodes9DataTable()
        MyBase.Tables.Add(Me.tableaccNodes9)
        Me.tableaccNodes5 = New accNodes5DataTable()
        MyBase.Tables.Add(Me.tableaccNodes5)
        Me.tableaccNodes3 = New accNodes3DataTable()
        MyBase.Tables.Add(Me.tableaccNodes3)
        Me.tableaccNodes1 = New accNodes1DataTable()
        MyBase.Tables.Add(Me.tableaccNodes1)
        Me.tableaccNodes4 = New accNodes4DataTable()
        MyBase.Tables.Add(Me.tableaccNodes4)
        Me.tableaccNodes2 = New accNodes2DataTable()
        MyBase.Tables.Add(Me.tableaccNodes2)
        ' The two numbered investment-type tables are added at positions 18 and 19. The unnumbered
        ' prtInvestmentTypes comes much later, at position 39.
        Me.tableprtInvestmentTypes1 = New prtInvestmentTypes1DataTable()
        MyBase.Tables.Add(Me.tableprtInvestmentTypes1)
        Me.tableprtInvestmentTypes2 = New prtInvestmentTypes2DataTable()
        MyBase.Tables.Add(Me.tableprtInvestmentTypes2)
        Me.tablecmnRegions = New cmnRegionsDataTable()
        MyBase.Tables.Add(Me.tablecmnRegions)
        Me.tableprtPortfolioTamplates = New prtPortfolioTamplatesDataTable()
        MyBase.Tables.Add(Me.tableprtPortfolioTamplates)
        Me.tableprtMarkets = New prtMarketsDataTable()
        MyBase.Tables.Add(Me.tableprtMarkets)
        Me.tableprtSectors = New prtSectorsDataTable()
        MyBase.Tables.Add(Me.tableprtSectors)
        Me.tableprtSubSectors = New prtSubSectorsDataTable()
        MyBase.Tables.Add(Me.tableprtSubSectors)
        Me.tablecmnTransactionTypes = New cmnTransactionTypesDataTable()
        MyBase.Tables.Add(Me.tablecmnTransactionTypes)
        Me.tablecmnFundTransTypes = New cmnFundTransTypesDataTable()
        MyBase.Tables.Add(Me.tablecmnFundTransTypes)
        Me.tableprtAssetTypes = New prtAssetTypesDataTable()
        MyBase.Tables.Add(Me.tableprtAssetTypes)
        Me.tableaccVoucherTypes = New accVoucherTypesDataTable()
        MyBase.Tables.Add(Me.tableaccVoucherTypes)
        ' The tables are added in source order, so their positions count up by one. cmnSecurities,
        ' for example, lands at position 29.
        Me.tablecmnSecurities = New cmnSecuritiesDataTable()
        MyBase.Tables.Add(Me.tablecmnSecurities)
        Me.tableprtPortfolioTypes = New prtPortfolioTypesDataTable()
        MyBase.Tables.Add(Me.tableprtPortfolioTypes)
        Me.tablecmnBrokers = New cmnBrokersDataTable()
        MyBase.Tables.Add(Me.tablecmnBrokers)
        Me.tablecmnBonds = New cmnBondsDataTable()
        MyBase.Tables.Add(Me.tablecmnBonds)
        Me.tablecmnMarketClassification = New cmnMarketClassificationDataTable()
        MyBase.Tables.Add(Me.tablecmnMarketClassification)
        Me.tablecmnFunds = New cmnFundsDataTable()
        MyBase.Tables.Add(Me.tablecmnFunds)
        Me.tableprtPortfolios = New prtPortfoliosDataTable()
        MyBase.Tables.Add(Me.tableprtPortfolios)
        Me.tablecmnBankAccountTypes = New cmnBankAccountTypesDataTable()
        MyBase.Tables.Add(Me.tablecmnBankAccountTypes)
        Me.tablecmnCountries = New cmnCountriesDataTable()
        MyBase.Tables.Add(Me.tablecmnCountries)
        Me.tablecmnCurrencies = New cmnCurrenciesDataTable()
        MyBase.Tables.Add(Me.tablecmnCurrencies)
        Me.tableprtInvestmentTypes = New prtInvestmentTypesDataTable()
        MyBase.Tables.Add(Me.tableprtInvestmentTypes)
        Me.tableaccBanks = New accBanksDataTable()
        MyBase.Tables.Add(Me.tableaccBanks)
        Me.tableaccAPARSetup = New accAPARSetupDataTable()
        MyBase.Tables.Add(Me.tableaccAPARSetup)
        Me.tableAllVoucherTypes = New AllVoucherTypesDataTable()
        MyBase.Tables.Add(Me.tableAllVoucherTypes)
        Me.tableaccAPARClassification = New accAPARClassificationDataTable()
        MyBase.Tables.Add(Me.tableaccAPARClassification)
        ' The nine tables from here to the end are the ones created with columns. They take
        ' positions 44 to 52, after the 44 tables that start without columns.
        Me.tablecmnUserGroups = New cmnUserGroupsDataTable()
        MyBase.Tables.Add(Me.tablecmnUserGroups)
        Me.tablelogReports = New logReportsDataTable()
        MyBase.Tables.Add(Me.tablelogReports)
        Me.tablecmnSystems = New cmnSystemsDataTable()
        MyBase.Tables.Add(Me.tablecmnSystems)
        Me.tablecmnAccessLevels = New cmnAccessLevelsDataTable()
        MyBase.Tables.Add(Me.tablecmnAccessLevels)
        Me.tablecmnCompanyBranches = New cmnCompanyBranchesDataTable()
        MyBase.Tables.Add(Me.tablecmnCompanyBranches)
        Me.tablecmnUsers_L = New cmnUsers_LDataTable()
        MyBase.Tables.Add(Me.tablecmnUsers_L)
        Me.tablecmnAdvancedSecurityValues = New cmnAdvancedSecurityValuesDataTable()
        MyBase.Tables.Add(Me.tablecmnAdvancedSecurityValues)
        Me.tablecmnAdvancedSecurityTypes = New cmnAdvancedSecurityTypesDataTable()
        MyBase.Tables.Add(Me.tablecmnAdvancedSecurityTypes)
        ' This is the 53rd Add, so Tables.Count is 53 once the constructor finishes, unless
        ' something removes a table later.
        Me.tablecmnUsers = New cmnUsersDataTable()
        MyBase.Tables.Add(Me.tablecmnUsers)
    End Sub

    ''' <summary>
    ''' A table removed from Tables leaves its field; InitVars sets it to Nothing again.
    ''' </summary>
    Private Sub SchemaChanged(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs)
        ' Only Remove triggers a reset. Adding or refreshing a table leaves the typed fields as
        ' they are, so a table added later is reached through Tables, not through a field.
        If e.Action = System.ComponentModel.CollectionChangeAction.Remove Then
            Me.InitVars()
        End If
    End Sub

    ' Tables with the columns the combos name before they are filled.

    ''' <summary>
    ''' User groups (cmnUserGroups). The group combo shows GroupNameAr or, in English,
    ''' GroupNameEn with value id, and it switches before the Fill.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnUserGroupsDataTable
        Inherits DataTable

        ''' <summary>
        ''' Unlike the tables without columns, this constructor calls InitClass, so the table
        ''' already has three columns when it is added to the DataSet.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnUserGroups")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Only the name is taken from the given table. Its columns, rows and constraints are not
        ''' copied, and InitClass is not called, so the result has no columns.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' There are no typed column fields, so there is nothing to refresh.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' id is created as Integer, so a combo whose value member is id hands back a boxed
            ' Integer. Loaded values must convert to Integer.
            MyBase.Columns.Add(New DataColumn("id", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("GroupNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("GroupNameEn", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' The logged tables (logReports). The table combos show TableNameAr with value logReport
    ''' or tableName; the Fill adds the other columns.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class logReportsDataTable
        Inherits DataTable

        ''' <summary>
        ''' The table name is logReports, the same name the DataSet uses to find it at position 45.
        ''' </summary>
        Friend Sub New()
            MyBase.New("logReports")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' The two value columns differ in type: logReport yields an Integer and tableName
            ' yields a String. For example, a combo bound with value member logReport returns 5,
            ' not "5".
            MyBase.Columns.Add(New DataColumn("logReport", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("TableNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("tableName", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Systems (cmnSystems). The system combos of the report screens show systemNameAr or,
    ''' in English, systemNameEn with value systemNo, and they switch before the Fill.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnSystemsDataTable
        Inherits DataTable

        ''' <summary>
        ''' The name cmnSystems puts this table at position 46.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnSystems")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' systemNo is Integer, while both display columns are String. That lets the combos
            ' switch display member without changing the value type.
            MyBase.Columns.Add(New DataColumn("systemNo", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("systemNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("systemNameEn", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Functions of one system (cmnAccessLevels). The privilege combo shows procedureNameAr
    ''' with value procedurLevel (float in the database); the Fill adds the other columns.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnAccessLevelsDataTable
        Inherits DataTable

        ''' <summary>
        ''' The name cmnAccessLevels puts this table at position 47.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnAccessLevels")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add(New DataColumn("procedureNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
            ' The level is held as Double, so a combo using it as value member returns a boxed
            ' Double. A level of 3 comes back as 3.0, and a level of 2.5 keeps its fraction.
            MyBase.Columns.Add(New DataColumn("procedurLevel", GetType(Double), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Company branches. The branch combo shows BranchNameAr with value ID.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnCompanyBranchesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnCompanyBranches")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' Here the key column is spelled ID, while the user tables use id. Bindings name these
            ' columns exactly as they are spelled.
            MyBase.Columns.Add(New DataColumn("ID", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("BranchNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Users for the advanced security screens. The user combo shows fullNameAr with value id.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnUsers_LDataTable
        Inherits DataTable

        ''' <summary>
        ''' The name cmnUsers_L is distinct from cmnUsers, which is added last at position 52. Both
        ''' exist side by side.
        ''' </summary>
        Friend Sub New()
            MyBase.New("cmnUsers_L")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' Only the Arabic full name is defined here, with no English name column.
            MyBase.Columns.Add(New DataColumn("id", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("fullNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' The values a user may be tied to. The value combo shows Description with value Node.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnAdvancedSecurityValuesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnAdvancedSecurityValues")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' Node is Integer and is the value column here; Description is only shown.
            MyBase.Columns.Add(New DataColumn("Node", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Advanced security types. The type combo shows NameAr with value ID.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnAdvancedSecurityTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnAdvancedSecurityTypes")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' The name column is NameAr, not Description as in the values table.
            MyBase.Columns.Add(New DataColumn("ID", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("NameAr", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' Users by login. The user combo shows userId with value id.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnUsersDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnUsers")
            Me.InitClass()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

        Private Sub InitClass()
            ' id is the Integer key and userId is the String login. Both are named in the user
            ' combo, so they are easy to confuse.
            MyBase.Columns.Add(New DataColumn("id", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("userId", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ' Tables no screen uses: empty until something fills them.

    Public Class SelectVoucherTypesDataTable
        Inherits DataTable

        ''' <summary>
        ''' Only the name is passed to DataTable, and InitClass is not called. The table starts with
        ''' zero columns, and any columns come from whatever later loads it.
        ''' </summary>
        Friend Sub New()
            MyBase.New("SelectVoucherTypes")
        End Sub

        ''' <summary>
        ''' As with the column tables, this constructor keeps only the TableName of its argument.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        ''' <summary>
        ''' The body is empty because no typed column fields exist to refresh.
        ''' </summary>
        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes sits at position 1. Table names are compared in full, so it does not clash with the
    ''' numbered accNodes tables.
    ''' </summary>
    Public Class accNodesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes14 sits at position 2. The numbered accNodes tables are added in the order 14, 15,
    ''' 16, 13, 12, 11, 10, 6, 7, 8, 9, 5, 3, 1, 4, 2, so a suffix does not give a position.
    ''' </summary>
    Public Class accNodes14DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes14")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes15 sits at position 3.
    ''' </summary>
    Public Class accNodes15DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes15")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes16 sits at position 4, ending the rising run 14 to 16.
    ''' </summary>
    Public Class accNodes16DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes16")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes13 sits at position 5. From here to accNodes10 the suffix falls by one per table.
    ''' </summary>
    Public Class accNodes13DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes13")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes12 sits at position 6.
    ''' </summary>
    Public Class accNodes12DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes12")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes11 sits at position 7.
    ''' </summary>
    Public Class accNodes11DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes11")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes10 sits at position 8, ending the falling run.
    ''' </summary>
    Public Class accNodes10DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes10")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes6 sits at position 9. Suffixes 6 to 9 then rise through position 12.
    ''' </summary>
    Public Class accNodes6DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes6")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes7 sits at position 10.
    ''' </summary>
    Public Class accNodes7DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes7")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes8 sits at position 11.
    ''' </summary>
    Public Class accNodes8DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes8")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes9 sits at position 12.
    ''' </summary>
    Public Class accNodes9DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes9")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes5 sits at position 13.
    ''' </summary>
    Public Class accNodes5DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes5")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes3 sits at position 14.
    ''' </summary>
    Public Class accNodes3DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes3")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes1 sits at position 15, even though its suffix is the lowest.
    ''' </summary>
    Public Class accNodes1DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes1")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes4 sits at position 16.
    ''' </summary>
    Public Class accNodes4DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes4")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accNodes2 sits at position 17. It is the last of the 17 accNodes tables: the unnumbered one
    ''' plus 16 numbered ones.
    ''' </summary>
    Public Class accNodes2DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accNodes2")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtInvestmentTypes1 sits at position 18.
    ''' </summary>
    Public Class prtInvestmentTypes1DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtInvestmentTypes1")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtInvestmentTypes2 sits at position 19.
    ''' </summary>
    Public Class prtInvestmentTypes2DataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtInvestmentTypes2")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnRegions sits at position 20.
    ''' </summary>
    Public Class cmnRegionsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnRegions")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtPortfolioTamplates sits at position 21. Lookups by name must use this exact spelling.
    ''' </summary>
    Public Class prtPortfolioTamplatesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtPortfolioTamplates")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtMarkets sits at position 22.
    ''' </summary>
    Public Class prtMarketsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtMarkets")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtSectors sits at position 23.
    ''' </summary>
    Public Class prtSectorsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtSectors")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtSubSectors sits at position 24, right after prtSectors.
    ''' </summary>
    Public Class prtSubSectorsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtSubSectors")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnTransactionTypes sits at position 25.
    ''' </summary>
    Public Class cmnTransactionTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnTransactionTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnFundTransTypes sits at position 26.
    ''' </summary>
    Public Class cmnFundTransTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnFundTransTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtAssetTypes sits at position 27.
    ''' </summary>
    Public Class prtAssetTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtAssetTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accVoucherTypes sits at position 28. It is a separate table from SelectVoucherTypes at 0 and
    ''' AllVoucherTypes at 42.
    ''' </summary>
    Public Class accVoucherTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accVoucherTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnSecurities sits at position 29.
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

    ''' <summary>
    ''' prtPortfolioTypes sits at position 30.
    ''' </summary>
    Public Class prtPortfolioTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtPortfolioTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnBrokers sits at position 31.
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

    ''' <summary>
    ''' cmnBonds sits at position 32.
    ''' </summary>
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

    ''' <summary>
    ''' cmnMarketClassification sits at position 33.
    ''' </summary>
    Public Class cmnMarketClassificationDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnMarketClassification")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnFunds sits at position 34.
    ''' </summary>
    Public Class cmnFundsDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnFunds")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtPortfolios sits at position 35, apart from prtPortfolioTypes and prtPortfolioTamplates.
    ''' </summary>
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
    ''' cmnBankAccountTypes sits at position 36.
    ''' </summary>
    Public Class cmnBankAccountTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnBankAccountTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnCountries sits at position 37.
    ''' </summary>
    Public Class cmnCountriesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnCountries")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' cmnCurrencies sits at position 38.
    ''' </summary>
    Public Class cmnCurrenciesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnCurrencies")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' prtInvestmentTypes sits at position 39, well after its numbered variants at 18 and 19.
    ''' </summary>
    Public Class prtInvestmentTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("prtInvestmentTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accBanks sits at position 40.
    ''' </summary>
    Public Class accBanksDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accBanks")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accAPARSetup sits at position 41.
    ''' </summary>
    Public Class accAPARSetupDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accAPARSetup")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' AllVoucherTypes sits at position 42.
    ''' </summary>
    Public Class AllVoucherTypesDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("AllVoucherTypes")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

    ''' <summary>
    ''' accAPARClassification sits at position 43. It is the last table added without columns.
    ''' </summary>
    Public Class accAPARClassificationDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("accAPARClassification")
        End Sub

        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
        End Sub

        Friend Sub InitVars()
        End Sub

    End Class

End Class
