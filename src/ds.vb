Option Strict Off
Option Explicit On

Imports System
Imports System.Data

''' <summary>
''' The record DataSet of the data-entry screens: one table per select procedure, with the
''' columns the screens bind to, so the bindings resolve when the screen is built, before the
''' first record is read.
''' </summary>
Public Class ds
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.InitClass()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "ds"
        MyBase.Tables.Add(New cmnUsers_SelectDataTable())
        MyBase.Tables.Add(New cmnUserGroups_SelectDataTable())
        MyBase.Tables.Add(New cmnAdvancedSecurity_SelectDataTable())
    End Sub

    ''' <summary>
    ''' A user as cmnUsers_Select returns it; frmUsers binds its fields to these columns.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnUsers_SelectDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnUsers_Select")
            Me.InitClass()
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add(New DataColumn("id", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("fullNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("fullNameEn", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("userId", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("password", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("passwordExpiryDate", GetType(Date), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("userLevel", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("wordNumber", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("Branch", GetType(Integer), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' A user group as cmnUserGroups_Select returns it; frmUserGroups binds to these columns.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnUserGroups_SelectDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnUserGroups_Select")
            Me.InitClass()
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add(New DataColumn("id", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("GroupNameAr", GetType(String), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("GroupNameEn", GetType(String), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

    ''' <summary>
    ''' An advanced security record as cmnAdvancedSecurity_Select returns it; the four advanced
    ''' security screens bind User, Type and Value.
    ''' </summary>
    <DebuggerStepThrough()> _
    Public Class cmnAdvancedSecurity_SelectDataTable
        Inherits DataTable

        Friend Sub New()
            MyBase.New("cmnAdvancedSecurity_Select")
            Me.InitClass()
        End Sub

        Private Sub InitClass()
            MyBase.Columns.Add(New DataColumn("ID", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("User", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("Type", GetType(Integer), Nothing, System.Data.MappingType.Element))
            MyBase.Columns.Add(New DataColumn("Value", GetType(Integer), Nothing, System.Data.MappingType.Element))
        End Sub

    End Class

End Class
