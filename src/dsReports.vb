' Defines strongly typed in-memory tables and rows for report data: currency rows with two names,
' a conversion rate and a digit count; account rows with CR and DR amounts; and share holding rows
' with balances, prices and a broker. TrialBalanceDataTable and rptSharesOnBrokerSchemaDataTable
' build their columns in InitClass and cache them in private fields. Row classes read those fields
' through Friend column accessors. Each table overrides NewRowFromBuilder so that NewRow returns
' its own row subclass, and forwards row change notifications to typed events whose EventArgs
' carry the row and its DataRowAction. Clone and the copy constructor depend on InitVars to rebind
' the cached fields by column name, so names in InitClass and InitVars must match exactly.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data


Partial Public Class dsReports
    Inherits DataSet

    Partial Public Class cmnCurrenciesDataTable
        Inherits DataTable

        ''' <summary>
        ''' Rows.Remove takes the row out of the collection at once, rather than marking it Deleted,
        ''' so no pending deletion is left for a later update to see.
        ''' </summary>
        Public Sub RemovecmnCurrenciesRow(ByVal row As cmnCurrenciesRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these accessors instead of stopping inside
    ''' them.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnCurrenciesRow
        Inherits DataRow

        ''' <summary>
        ''' The owning table is cached once at construction so each property reads its column object
        ''' directly instead of looking it up by name.
        ''' </summary>
        Private tablecmnCurrencies As cmnCurrenciesDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The cast succeeds only because the table's row factory builds this row type. A row
            ' built for any other table type would fail here with InvalidCastException.
            Me.tablecmnCurrencies = CType(Me.Table, cmnCurrenciesDataTable)
        End Sub

        Public Property NameAr() As String
            Get
                ' There is no DBNull guard, so a null cell surfaces as the InvalidCastException
                ' thrown by CStr rather than as a StrongTypingException.
                Return CStr(Me(Me.tablecmnCurrencies.NameArColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.tablecmnCurrencies.NameArColumn) = value
            End Set
        End Property

        Public Property NameEn() As String
            Get
                Return CStr(Me(Me.tablecmnCurrencies.NameEnColumn))
            End Get
            Set(ByVal value As String)
                Me(Me.tablecmnCurrencies.NameEnColumn) = value
            End Set
        End Property

        Public Property MidConversionRate() As Double
            Get
                ' CDbl unboxes the stored value; a DBNull cell throws InvalidCastException from
                ' the conversion.
                Return CDbl(Me(Me.tablecmnCurrencies.MidConversionRateColumn))
            End Get
            Set(ByVal value As Double)
                Me(Me.tablecmnCurrencies.MidConversionRateColumn) = value
            End Set
        End Property

        Public Property NumberOfDigits() As Short
            Get
                ' CShort narrows the stored value, so a stored number outside the Short range
                ' raises an overflow rather than wrapping.
                Return CShort(Me(Me.tablecmnCurrencies.NumberOfDigitsColumn))
            End Get
            Set(ByVal value As Short)
                Me(Me.tablecmnCurrencies.NumberOfDigitsColumn) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Immutable carrier for a currency row and the DataRowAction that caused the notification;
    ''' both are fixed at construction.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnCurrenciesRowChangeEvent
        Inherits EventArgs

        Private eventRow As cmnCurrenciesRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Row and action are stored exactly as passed; no null check is made on the row.
        ''' </summary>
        Public Sub New(ByVal row As cmnCurrenciesRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As cmnCurrenciesRow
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
    ''' Typed table whose four columns, in order, are AccountNumber, AccountName, CR and DR. That
    ''' order is what the ItemArray in AddTrialBalanceRow depends on.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class TrialBalanceDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' These four events are raised from the overridden On* methods below, after the base
        ''' DataTable events, with the row already cast to TrialBalanceRow.
        ''' </summary>
        Public Event TrialBalanceRowChanged As TrialBalanceRowChangeEventHandler
        Public Event TrialBalanceRowDeleted As TrialBalanceRowChangeEventHandler
        Public Event TrialBalanceRowDeleting As TrialBalanceRowChangeEventHandler
        Public Event TrialBalanceRowChanging As TrialBalanceRowChangeEventHandler

        ''' <summary>
        ''' The fields are set by InitClass for a new table and by InitVars for a clone. After the
        ''' copy constructor they stay Nothing until InitVars runs.
        ''' </summary>
        Private columnAccountNumber As DataColumn
        Private columnAccountName As DataColumn
        Private columnCR As DataColumn
        Private columnDR As DataColumn

        ''' <summary>
        ''' Fixes the table name and builds the column set. CreateInstance uses this constructor for
        ''' clones too.
        ''' </summary>
        Friend Sub New()
            MyBase.New("TrialBalance")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table but adds no columns. The source table
        ''' must belong to a DataSet, since table.DataSet is read for each comparison.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)
            ' A setting is copied only when it differs from the DataSet's value, so a table that
            ' matches its DataSet keeps inheriting from it.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string form. For example, a table using one culture
            ' inside a DataSet using another gets the table's culture copied over.
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix, capacity and display expression are copied unconditionally, since they are
            ' not inherited from the DataSet.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub


        ''' <summary>
        ''' Browsable(False) hides Count from property grids. The value is Rows.Count, which
        ''' includes rows marked Deleted but not yet accepted.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The column accessors are Friend, so only the row class and code in the same assembly
        ''' reach the cached DataColumn objects.
        ''' </summary>
        Friend ReadOnly Property AccountNumberColumn() As DataColumn
            Get
                Return Me.columnAccountNumber
            End Get
        End Property

        Friend ReadOnly Property AccountNameColumn() As DataColumn
            Get
                Return Me.columnAccountName
            End Get
        End Property

        Friend ReadOnly Property CRColumn() As DataColumn
            Get
                Return Me.columnCR
            End Get
        End Property

        Friend ReadOnly Property DRColumn() As DataColumn
            Get
                Return Me.columnDR
            End Get
        End Property

        ''' <summary>
        ''' The cast assumes every row came from this table's factory. An index outside 0 to Count
        ''' minus 1 throws from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TrialBalanceRow
            Get
                Return CType(Me.Rows(index), TrialBalanceRow)
            End Get
        End Property

        ''' <summary>
        ''' Adds a row made by NewTrialBalanceRow. The row must be detached and created by this
        ''' table, or Rows.Add rejects it.
        ''' </summary>
        Public Overloads Sub AddTrialBalanceRow(ByVal row As TrialBalanceRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Creates, fills and appends a row in one call, and returns it so the caller can keep a
        ''' reference.
        ''' </summary>
        Public Overloads Function AddTrialBalanceRow(ByVal AccountNumber As String, ByVal AccountName As String, ByVal CR As Double, ByVal DR As Double) As TrialBalanceRow
            Dim rowTrialBalanceRow As TrialBalanceRow = CType(Me.NewRow, TrialBalanceRow)
            With rowTrialBalanceRow
                ' Values are placed by position, so they must follow InitClass column order. For
                ' example, AddTrialBalanceRow("1010", "Cash", 0, 250) stores CR 0 and DR 250.
                .ItemArray = New Object() {AccountNumber, AccountName, CR, DR}
            End With
            Me.Rows.Add(rowTrialBalanceRow)
            Return rowTrialBalanceRow
        End Function

        ''' <summary>
        ''' Enables For Each over the table. Items come out as DataRow objects, so callers cast them
        ''' to TrialBalanceRow.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The base Clone copies the schema into a table created by CreateInstance. The clone's
        ''' fields still need to be bound to the clone's own columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As TrialBalanceDataTable = CType(MyBase.Clone, TrialBalanceDataTable)
            ' Without this, the clone's column fields could stay pointing at nothing or at another
            ' table's columns, and row property access would fail.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets the base class produce a TrialBalanceDataTable, not a plain DataTable, when it
        ''' clones or copies this table.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New TrialBalanceDataTable
        End Function

        ''' <summary>
        ''' Looks columns up by name. A name that does not exist leaves the field Nothing, and row
        ''' accessors then fail with an exception.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnAccountNumber = MyBase.Columns("AccountNumber")
            Me.columnAccountName = MyBase.Columns("AccountName")
            Me.columnCR = MyBase.Columns("CR")
            Me.columnDR = MyBase.Columns("DR")
        End Sub

        ''' <summary>
        ''' Adds the columns in the order the positional ItemArray relies on. All four columns allow
        ''' DBNull because AllowDBNull is left at its default.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element writes the column as a child element when the table is
            ' serialized to XML.
            Me.columnAccountNumber = New DataColumn("AccountNumber", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAccountNumber)
            Me.columnAccountName = New DataColumn("AccountName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnAccountName)
            Me.columnCR = New DataColumn("CR", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCR)
            Me.columnDR = New DataColumn("DR", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnDR)
        End Sub

        ''' <summary>
        ''' Returns a detached row with the table's schema. It is not part of the table until passed
        ''' to AddTrialBalanceRow.
        ''' </summary>
        Public Function NewTrialBalanceRow() As TrialBalanceRow
            Return CType(Me.NewRow, TrialBalanceRow)
        End Function

        ''' <summary>
        ''' NewRow calls this factory, which is why every row in this table is a TrialBalanceRow and
        ''' the casts elsewhere hold.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New TrialBalanceRow(builder)
        End Function

        ''' <summary>
        ''' Reports the row type to the base class so that row arrays it creates are typed as
        ''' TrialBalanceRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(TrialBalanceRow)
        End Function

        ''' <summary>
        ''' The base handler runs first, so plain RowChanged subscribers see the change before typed
        ''' subscribers do.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' Skipping the base call would stop the standard DataTable RowChanged event from
            ' firing.
            MyBase.OnRowChanged(e)
            RaiseEvent TrialBalanceRowChanged(Me, New TrialBalanceRowChangeEvent(CType(e.Row, TrialBalanceRow), e.Action))
        End Sub

        ''' <summary>
        ''' Raised before the change is committed; an exception thrown by a handler cancels the
        ''' change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent TrialBalanceRowChanging(Me, New TrialBalanceRowChangeEvent(CType(e.Row, TrialBalanceRow), e.Action))
        End Sub

        ''' <summary>
        ''' The row passed here is already in Deleted state, so reading its current values throws.
        ''' Only the original version remains readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent TrialBalanceRowDeleted(Me, New TrialBalanceRowChangeEvent(CType(e.Row, TrialBalanceRow), e.Action))
        End Sub

        ''' <summary>
        ''' Handlers run while the row can still be read, before it is marked Deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent TrialBalanceRowDeleting(Me, New TrialBalanceRowChangeEvent(CType(e.Row, TrialBalanceRow), e.Action))
        End Sub

        ''' <summary>
        ''' Removes the row immediately instead of marking it Deleted, so no pending change is left.
        ''' </summary>
        Public Sub RemoveTrialBalanceRow(ByVal row As TrialBalanceRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    ''' <summary>
    ''' Typed row for the trial balance table. Getters turn a null cell into a
    ''' StrongTypingException, and the Is*Null and Set*Null pairs test or write DBNull per column.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class TrialBalanceRow
        Inherits DataRow

        ''' <summary>
        ''' Captured in the constructor so each property reaches its column through the table's
        ''' Friend accessors.
        ''' </summary>
        Private tableTrialBalance As TrialBalanceDataTable

        ''' <summary>
        ''' Called only through the table's NewRowFromBuilder. The builder ties the row to its table
        ''' before Me.Table is read.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tableTrialBalance = CType(Me.Table, TrialBalanceDataTable)
        End Sub

        ''' <summary>
        ''' Reading a DBNull cell throws, so callers test IsAccountNumberNull before reading.
        ''' </summary>
        Public Property AccountNumber() As String
            Get
                ' CStr on DBNull raises InvalidCastException, which is the only failure this Try
                ' expects.
                Try
                    Return CStr(Me(Me.tableTrialBalance.AccountNumberColumn))
                Catch e As InvalidCastException
                    ' The original cast error is kept as the inner exception for diagnosis.
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableTrialBalance.AccountNumberColumn) = value
            End Set
        End Property

        Public Property AccountName() As String
            Get
                Try
                    Return CStr(Me(Me.tableTrialBalance.AccountNameColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As String)
                Me(Me.tableTrialBalance.AccountNameColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' A DBNull CR cell throws StrongTypingException on read. A zero amount is a valid value
        ''' and is distinct from null.
        ''' </summary>
        Public Property CR() As Double
            Get
                Try
                    Return CDbl(Me(Me.tableTrialBalance.CRColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.tableTrialBalance.CRColumn) = value
            End Set
        End Property

        Public Property DR() As Double
            Get
                Try
                    Return CDbl(Me(Me.tableTrialBalance.DRColumn))
                Catch e As InvalidCastException
                    Throw New StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set(ByVal value As Double)
                Me(Me.tableTrialBalance.DRColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' IsNull checks for DBNull without converting, so it never throws the cast error the
        ''' getter would.
        ''' </summary>
        Public Function IsAccountNumberNull() As Boolean
            Return Me.IsNull(Me.tableTrialBalance.AccountNumberColumn)
        End Function

        ''' <summary>
        ''' Convert.DBNull is written because a Double property cannot carry Nothing as a null
        ''' marker.
        ''' </summary>
        Public Sub SetAccountNumberNull()
            Me(Me.tableTrialBalance.AccountNumberColumn) = System.Convert.DBNull
        End Sub

        Public Function IsAccountNameNull() As Boolean
            Return Me.IsNull(Me.tableTrialBalance.AccountNameColumn)
        End Function

        Public Sub SetAccountNameNull()
            Me(Me.tableTrialBalance.AccountNameColumn) = System.Convert.DBNull
        End Sub

        Public Function IsCRNull() As Boolean
            Return Me.IsNull(Me.tableTrialBalance.CRColumn)
        End Function

        Public Sub SetCRNull()
            Me(Me.tableTrialBalance.CRColumn) = System.Convert.DBNull
        End Sub

        Public Function IsDRNull() As Boolean
            Return Me.IsNull(Me.tableTrialBalance.DRColumn)
        End Function

        Public Sub SetDRNull()
            Me(Me.tableTrialBalance.DRColumn) = System.Convert.DBNull
        End Sub
    End Class

    ''' <summary>
    ''' Immutable EventArgs for the typed trial balance events; it carries the row and the
    ''' DataRowAction taken from the base event.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class TrialBalanceRowChangeEvent
        Inherits EventArgs

        Private eventRow As TrialBalanceRow
        Private eventAction As DataRowAction

        ''' <summary>
        ''' Stores the row and action as given; they cannot be changed afterward.
        ''' </summary>
        Public Sub New(ByVal row As TrialBalanceRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As TrialBalanceRow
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
    ''' Typed table of fourteen columns whose order must match AddrptSharesOnBrokerSchemaRow's
    ''' ItemArray. Twelve of them reject DBNull.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class rptSharesOnBrokerSchemaDataTable
        Inherits DataTable
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Raised by the On* overrides after the base events, with the row cast to
        ''' rptSharesOnBrokerSchemaRow.
        ''' </summary>
        Public Event rptSharesOnBrokerSchemaRowDeleted As rptSharesOnBrokerSchemaRowChangeEventHandler
        Public Event rptSharesOnBrokerSchemaRowDeleting As rptSharesOnBrokerSchemaRowChangeEventHandler
        Public Event rptSharesOnBrokerSchemaRowChanged As rptSharesOnBrokerSchemaRowChangeEventHandler
        Public Event rptSharesOnBrokerSchemaRowChanging As rptSharesOnBrokerSchemaRowChangeEventHandler

        ''' <summary>
        ''' Each field mirrors one column created in InitClass and is rebound by InitVars after a
        ''' clone.
        ''' </summary>
        Private columnBalance As DataColumn
        Private columnShareBalance As DataColumn
        Private columnRate As DataColumn
        Private columnGain As DataColumn
        ''' <summary>
        ''' The name SecutityName is used identically in the field, the accessor, the column name
        ''' string and the Add parameter. InitVars lookups depend on that exact string.
        ''' </summary>
        Private columnSecutityName As DataColumn
        Private columnSectorName As DataColumn
        Private columnCountryName As DataColumn
        Private columnCurrencyName As DataColumn
        Private columnLastClosingPrice As DataColumn
        Private columnLastClosingDate As DataColumn
        Private columnConversionRate As DataColumn
        Private columnTicker As DataColumn
        Private columnBrokerName As DataColumn
        Private columnCommission As DataColumn

        ''' <summary>
        ''' Builds the fourteen columns with their null rules.
        ''' </summary>
        Friend Sub New()
            MyBase.New("rptSharesOnBrokerSchema")
            Me.InitClass()
        End Sub

        ''' <summary>
        ''' Like the trial balance copy constructor, it copies settings but no columns, and the
        ''' source table must have a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New(table.TableName)

            ' Each inherited setting is copied only when the source table overrides its DataSet's
            ' value.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            ' These three settings are always copied from the source table.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
            Me.DisplayExpression = table.DisplayExpression
        End Sub


        ''' <summary>
        ''' Hidden from property browsers. Rows marked Deleted but not accepted still count.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Friend accessors give row classes in this assembly direct column access without looking
        ''' columns up by name.
        ''' </summary>
        Friend ReadOnly Property BalanceColumn() As DataColumn
            Get
                Return Me.columnBalance
            End Get
        End Property

        Friend ReadOnly Property ShareBalanceColumn() As DataColumn
            Get
                Return Me.columnShareBalance
            End Get
        End Property

        Friend ReadOnly Property RateColumn() As DataColumn
            Get
                Return Me.columnRate
            End Get
        End Property

        Friend ReadOnly Property GainColumn() As DataColumn
            Get
                Return Me.columnGain
            End Get
        End Property

        ''' <summary>
        ''' The accessor keeps the SecutityName spelling used throughout the schema.
        ''' </summary>
        Friend ReadOnly Property SecutityNameColumn() As DataColumn
            Get
                Return Me.columnSecutityName
            End Get
        End Property

        Friend ReadOnly Property SectorNameColumn() As DataColumn
            Get
                Return Me.columnSectorName
            End Get
        End Property

        Friend ReadOnly Property CountryNameColumn() As DataColumn
            Get
                Return Me.columnCountryName
            End Get
        End Property

        Friend ReadOnly Property CurrencyNameColumn() As DataColumn
            Get
                Return Me.columnCurrencyName
            End Get
        End Property

        Friend ReadOnly Property LastClosingPriceColumn() As DataColumn
            Get
                Return Me.columnLastClosingPrice
            End Get
        End Property

        Friend ReadOnly Property LastClosingDateColumn() As DataColumn
            Get
                Return Me.columnLastClosingDate
            End Get
        End Property

        Friend ReadOnly Property ConversionRateColumn() As DataColumn
            Get
                Return Me.columnConversionRate
            End Get
        End Property

        Friend ReadOnly Property TickerColumn() As DataColumn
            Get
                Return Me.columnTicker
            End Get
        End Property

        Friend ReadOnly Property BrokerNameColumn() As DataColumn
            Get
                Return Me.columnBrokerName
            End Get
        End Property

        Friend ReadOnly Property CommissionColumn() As DataColumn
            Get
                Return Me.columnCommission
            End Get
        End Property

        ''' <summary>
        ''' Casts the base row at the index. An index outside the Rows range throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As rptSharesOnBrokerSchemaRow
            Get
                Return CType(Me.Rows(index), rptSharesOnBrokerSchemaRow)
            End Get
        End Property

        ''' <summary>
        ''' The row must come from NewrptSharesOnBrokerSchemaRow on this table. Non-null columns
        ''' left unset make Rows.Add fail.
        ''' </summary>
        Public Overloads Sub AddrptSharesOnBrokerSchemaRow(ByVal row As rptSharesOnBrokerSchemaRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' Builds and appends a fully filled row. Every value is required by the signature,
        ''' including the two columns that allow DBNull.
        ''' </summary>
        Public Overloads Function AddrptSharesOnBrokerSchemaRow(ByVal Balance As Double, ByVal ShareBalance As Integer, ByVal Rate As Double, ByVal Gain As Double, ByVal SecutityName As String, ByVal SectorName As String, ByVal CountryName As String, ByVal CurrencyName As String, ByVal LastClosingPrice As Double, ByVal LastClosingDate As Date, ByVal ConversionRate As Double, ByVal Ticker As String, ByVal BrokerName As String, ByVal Commission As Double) As rptSharesOnBrokerSchemaRow
            Dim rowrptSharesOnBrokerSchemaRow As rptSharesOnBrokerSchemaRow = CType(Me.NewRow, rptSharesOnBrokerSchemaRow)
            With rowrptSharesOnBrokerSchemaRow
                ' Values go in by position following InitClass order. For example, Balance comes
                ' first and Commission last; swapping two Double arguments would silently swap
                ' their columns.
                .ItemArray = New Object() {Balance, ShareBalance, Rate, Gain, SecutityName, SectorName, CountryName, CurrencyName, LastClosingPrice, LastClosingDate, ConversionRate, Ticker, BrokerName, Commission}
            End With
            Me.Rows.Add(rowrptSharesOnBrokerSchemaRow)
            Return rowrptSharesOnBrokerSchemaRow
        End Function

        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function

        ''' <summary>
        ''' The clone is created by CreateInstance and then bound to its own columns through
        ''' InitVars.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As rptSharesOnBrokerSchemaDataTable = CType(MyBase.Clone, rptSharesOnBrokerSchemaDataTable)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Makes base cloning produce this typed table.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New rptSharesOnBrokerSchemaDataTable
        End Function

        ''' <summary>
        ''' Binds fields by column name. A renamed column would leave its field Nothing and break
        ''' that row property.
        ''' </summary>
        Friend Sub InitVars()
            Me.columnBalance = MyBase.Columns("Balance")
            Me.columnShareBalance = MyBase.Columns("ShareBalance")
            Me.columnRate = MyBase.Columns("Rate")
            Me.columnGain = MyBase.Columns("Gain")
            ' The lookup string must be spelled SecutityName to find the column InitClass created.
            Me.columnSecutityName = MyBase.Columns("SecutityName")
            Me.columnSectorName = MyBase.Columns("SectorName")
            Me.columnCountryName = MyBase.Columns("CountryName")
            Me.columnCurrencyName = MyBase.Columns("CurrencyName")
            Me.columnLastClosingPrice = MyBase.Columns("LastClosingPrice")
            Me.columnLastClosingDate = MyBase.Columns("LastClosingDate")
            Me.columnConversionRate = MyBase.Columns("ConversionRate")
            Me.columnTicker = MyBase.Columns("Ticker")
            Me.columnBrokerName = MyBase.Columns("BrokerName")
            Me.columnCommission = MyBase.Columns("Commission")
        End Sub

        ''' <summary>
        ''' Columns are added first and the null rules are set afterward, while the table is still
        ''' empty, so no existing row can violate them.
        ''' </summary>
        Private Sub InitClass()
            Me.columnBalance = New DataColumn("Balance", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBalance)
            Me.columnShareBalance = New DataColumn("ShareBalance", GetType(Integer), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnShareBalance)
            Me.columnRate = New DataColumn("Rate", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnRate)
            Me.columnGain = New DataColumn("Gain", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnGain)
            ' String columns have no length limit set here.
            Me.columnSecutityName = New DataColumn("SecutityName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSecutityName)
            Me.columnSectorName = New DataColumn("SectorName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSectorName)
            Me.columnCountryName = New DataColumn("CountryName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCountryName)
            Me.columnCurrencyName = New DataColumn("CurrencyName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCurrencyName)
            Me.columnLastClosingPrice = New DataColumn("LastClosingPrice", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastClosingPrice)
            Me.columnLastClosingDate = New DataColumn("LastClosingDate", GetType(Date), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLastClosingDate)
            Me.columnConversionRate = New DataColumn("ConversionRate", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnConversionRate)
            Me.columnTicker = New DataColumn("Ticker", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTicker)
            Me.columnBrokerName = New DataColumn("BrokerName", GetType(String), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBrokerName)
            Me.columnCommission = New DataColumn("Commission", GetType(Double), Nothing, System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCommission)
            ' Twelve columns reject DBNull; BrokerName and Commission keep the default and accept
            ' nulls. A row that leaves any of the twelve unset fails with an exception at
            ' Rows.Add.
            Me.columnBalance.AllowDBNull = False
            Me.columnShareBalance.AllowDBNull = False
            Me.columnRate.AllowDBNull = False
            Me.columnGain.AllowDBNull = False
            ' An empty string is accepted; only DBNull is rejected.
            Me.columnSecutityName.AllowDBNull = False
            Me.columnSectorName.AllowDBNull = False
            Me.columnCountryName.AllowDBNull = False
            Me.columnCurrencyName.AllowDBNull = False
            Me.columnLastClosingPrice.AllowDBNull = False
            Me.columnLastClosingDate.AllowDBNull = False
            Me.columnConversionRate.AllowDBNull = False
            Me.columnTicker.AllowDBNull = False
        End Sub

        ''' <summary>
        ''' Returns a detached typed row in which every column starts as DBNull, so all twelve
        ''' required columns must be set before the row is added.
        ''' </summary>
        Public Function NewrptSharesOnBrokerSchemaRow() As rptSharesOnBrokerSchemaRow
            Return CType(Me.NewRow, rptSharesOnBrokerSchemaRow)
        End Function

        ''' <summary>
        ''' NewRow reaches this factory, so each row here is an rptSharesOnBrokerSchemaRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New rptSharesOnBrokerSchemaRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(rptSharesOnBrokerSchemaRow)
        End Function

        ''' <summary>
        ''' The base event fires first, then the typed one. Both receive the same row and action.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent rptSharesOnBrokerSchemaRowChanged(Me, New rptSharesOnBrokerSchemaRowChangeEvent(CType(e.Row, rptSharesOnBrokerSchemaRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent rptSharesOnBrokerSchemaRowChanging(Me, New rptSharesOnBrokerSchemaRowChangeEvent(CType(e.Row, rptSharesOnBrokerSchemaRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent rptSharesOnBrokerSchemaRowDeleted(Me, New rptSharesOnBrokerSchemaRowChangeEvent(CType(e.Row, rptSharesOnBrokerSchemaRow), e.Action))
        End Sub

        ''' <summary>
        ''' Handlers see the row before it is marked Deleted, while its values are still readable.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent rptSharesOnBrokerSchemaRowDeleting(Me, New rptSharesOnBrokerSchemaRowChangeEvent(CType(e.Row, rptSharesOnBrokerSchemaRow), e.Action))
        End Sub

        ''' <summary>
        ''' Removal is immediate and leaves no Deleted row behind for change tracking.
        ''' </summary>
        Public Sub RemoverptSharesOnBrokerSchemaRow(ByVal row As rptSharesOnBrokerSchemaRow)
            Me.Rows.Remove(row)
        End Sub

    End Class

    <DebuggerStepThrough()> _
    Partial Public Class rptSharesOnBrokerSchemaRow
        Inherits DataRow

        ''' <summary>
        ''' Cached from Me.Table so property accessors reach the typed column fields directly.
        ''' </summary>
        Private tablerptSharesOnBrokerSchema As rptSharesOnBrokerSchemaDataTable

        ''' <summary>
        ''' The cast holds because only this table's NewRowFromBuilder constructs this row type.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tablerptSharesOnBrokerSchema = CType(Me.Table, rptSharesOnBrokerSchemaDataTable)
        End Sub

        ''' <summary>
        ''' No Try block wraps the read; the column is non-null once the row is added, but a
        ''' detached row still holding DBNull throws InvalidCastException.
        ''' </summary>
        Public Property Balance() As Double
            Get
                Return CDbl(Me(Me.tablerptSharesOnBrokerSchema.BalanceColumn))
            End Get
            Set(ByVal value As Double)
                Me(Me.tablerptSharesOnBrokerSchema.BalanceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' CInt reads the integer column; the setter stores the Integer as is.
        ''' </summary>
        Public Property ShareBalance() As Integer
            Get
                Return CInt(Me(Me.tablerptSharesOnBrokerSchema.ShareBalanceColumn))
            End Get
            Set(ByVal value As Integer)
                Me(Me.tablerptSharesOnBrokerSchema.ShareBalanceColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Rate is read as a Double with CDbl; a DBNull cell on a detached row throws
        ''' InvalidCastException.
        ''' </summary>
        Public Property Rate() As Double
            Get
                Return CDbl(Me(Me.tablerptSharesOnBrokerSchema.RateColumn))
            End Get
            Set(ByVal value As Double)
                Me(Me.tablerptSharesOnBrokerSchema.RateColumn) = value
            End Set
        End Property

    End Class

End Class
