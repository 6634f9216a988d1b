''' <summary>
''' The settings of the session (filled by the host program) and readers of cmnSettings.
''' </summary>
Public Class clsCommon

    ''' <summary>The global settings of the logged-in session.</summary>
    Public Class Settings
        Public DataSourcePassword As String
        ''' <summary>0 Arabic, 1 English.</summary>
        Public CurentLanguage As Integer
        Public Firm As String
        Public FirmEn As String
        Public DefaultMarketID As Integer = 1
        Public CurrentDate As Date = Today
    End Class

    Public Shared SystemSettings As New Settings

    ''' <summary>cmnAdvancedSecurityTypes.ID values.</summary>
    Public Enum AdvancedSecurityTypes
        DAR = 1
    End Enum

    Private mConnection As SqlClient.SqlConnection

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property Connection() As SqlClient.SqlConnection
        Get
            Return mConnection
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mConnection = Value
        End Set
    End Property

    ''' <summary>
    ''' The cmnSettings rows of a market, group and item, with the column Value. Item 0 gives every
    ''' item of the group, ordered by Item. No row gives an empty table.
    ''' </summary>
    Public Function GetSettings(ByVal Group As Integer, ByVal Market As Integer, ByVal Item As Integer, ByVal trans As SqlClient.SqlTransaction, ByVal b5 As Boolean, ByVal b6 As Boolean) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        Dim sql As String = "SELECT Market, [Group], Item, [Value] FROM cmnSettings WHERE Market = @Market AND [Group] = @Group"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Market", Market))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Group", Group))
        If Item <> 0 Then
            sql &= " AND Item = @Item"
            cmd.Parameters.Add(New SqlClient.SqlParameter("@Item", Item))
        End If
        sql &= " ORDER BY Item"
        cmd.CommandText = sql
        cmd.Connection = mConnection
        If Not trans Is Nothing Then cmd.Connection = trans.Connection
        cmd.Transaction = trans
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' The account nodes that hold customer accounts (cmnSettings group 6), in the column Node.
    ''' </summary>
    Public Function GetCustomersNodes(ByVal Market As Integer, ByVal trans As SqlClient.SqlTransaction) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        cmd.CommandText = "SELECT CAST([Value] AS int) AS Node FROM cmnSettings WHERE Market = @Market AND [Group] = 6"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Market", Market))
        cmd.Connection = mConnection
        If Not trans Is Nothing Then cmd.Connection = trans.Connection
        cmd.Transaction = trans
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>The receivable/payable types of accAPARSetup, in the columns Node and Description.</summary>
    Public Function GetAPARs() As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        If SystemSettings.CurentLanguage = 0 Then
            cmd.CommandText = "SELECT APARNumber AS Node, APARNameAr AS Description FROM accAPARSetup"
        Else
            cmd.CommandText = "SELECT APARNumber AS Node, APARNameEn AS Description FROM accAPARSetup"
        End If
        cmd.Connection = mConnection
        da.SelectCommand = cmd
        da.Fill(dt)
        Return dt
    End Function

End Class
