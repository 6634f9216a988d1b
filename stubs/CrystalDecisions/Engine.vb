' Stands in for the Crystal Reports engine (CrystalDecisions.CrystalReports.Engine). A plain
' stand-in, not a renderer: a report holds the data handed to its table and the text of its
' formula fields, and CrystalReportViewer shows both as they are.

Namespace CrystalReports.Engine

    ''' <summary>
    ''' A report: its tables (Database) and its formula fields (DataDefinition).
    ''' </summary>
    Public Class ReportDocument

        Private ReadOnly m_Database As New Database()
        Private ReadOnly m_DataDefinition As New DataDefinition()

        Public ReadOnly Property Database() As Database
            Get
                Return m_Database
            End Get
        End Property

        Public ReadOnly Property DataDefinition() As DataDefinition
            Get
                Return m_DataDefinition
            End Get
        End Property

        ''' <summary>
        ''' Closes the report: its tables let go of their data.
        ''' </summary>
        Public Sub Close()
            For Each t As Table In m_Database.Tables.Items
                t.SetDataSource(CType(Nothing, DataTable))
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Base of the report classes. A bare New ReportClass has no tables and no formula fields;
    ''' a report class names its own through the protected constructor, as its design would.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Sub New()
        End Sub

        Protected Sub New(ByVal tableName As String, ByVal ParamArray formulaNames() As String)
            Me.Database.Tables.Add(New Table(tableName))
            For Each name As String In formulaNames
                Me.DataDefinition.FormulaFields.Add(New FormulaFieldDefinition(name))
            Next
        End Sub

    End Class

    Public Class Database

        Private ReadOnly m_Tables As New Tables()

        Public ReadOnly Property Tables() As Tables
            Get
                Return m_Tables
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The report's tables, found by name without regard to case.
    ''' </summary>
    Public Class Tables

        Friend ReadOnly Items As New List(Of Table)

        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                For Each t As Table In Items
                    If String.Compare(t.Name, name, True) = 0 Then Return t
                Next
                Throw New ArgumentException("The report has no table named '" & name & "'.")
            End Get
        End Property

        Friend Sub Add(ByVal table As Table)
            Items.Add(table)
        End Sub

    End Class

    Public Class Table

        Private ReadOnly m_Name As String
        Private m_Data As DataTable

        Friend Sub New(ByVal name As String)
            m_Name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>
        ''' The rows the report shows: the table of this name in the DataSet given, or the
        ''' DataTable given. Nothing until SetDataSource is called.
        ''' </summary>
        Friend ReadOnly Property Data() As DataTable
            Get
                Return m_Data
            End Get
        End Property

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            m_Data = dataSet.Tables(m_Name)
        End Sub

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            m_Data = dataTable
        End Sub

    End Class

    Public Class DataDefinition

        Private ReadOnly m_FormulaFields As New FormulaFieldDefinitions()

        Public ReadOnly Property FormulaFields() As FormulaFieldDefinitions
            Get
                Return m_FormulaFields
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The report's formula fields in the order the report names them, found by name without
    ''' regard to case.
    ''' </summary>
    Public Class FormulaFieldDefinitions

        Friend ReadOnly Items As New List(Of FormulaFieldDefinition)

        Default Public ReadOnly Property Item(ByVal name As String) As FormulaFieldDefinition
            Get
                For Each f As FormulaFieldDefinition In Items
                    If String.Compare(f.Name, name, True) = 0 Then Return f
                Next
                Throw New ArgumentException("The report has no formula field named '" & name & "'.")
            End Get
        End Property

        Friend Sub Add(ByVal field As FormulaFieldDefinition)
            Items.Add(field)
        End Sub

    End Class

    Public Class FormulaFieldDefinition

        Private ReadOnly m_Name As String
        Private m_Text As String = ""

        Friend Sub New(ByVal name As String)
            m_Name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return m_Name
            End Get
        End Property

        ''' <summary>
        ''' The formula as written; the screens give string literals in single quotes.
        ''' </summary>
        Public Property Text() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = value
            End Set
        End Property

    End Class

End Namespace
