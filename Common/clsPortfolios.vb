''' <summary>
''' Reads of the portfolios (prtPortfolios).
''' </summary>
Public Class clsPortfolios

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
    ''' The portfolio's name in the interface language. "" when the number is empty, not a number
    ''' or not a portfolio.
    ''' </summary>
    Public Function GetPortfolioName(ByVal Portfolio As Object, ByVal trans As SqlClient.SqlTransaction, ByVal b As Boolean) As String
        Dim number As Integer
        If Portfolio Is Nothing OrElse IsDBNull(Portfolio) Then Return ""
        ' The text is trimmed before parsing, so " 12 " reads as portfolio 12. Empty, "12a" or an
        ' out-of-range number returns "" without any query.
        If Not Integer.TryParse(Trim(CStr(Portfolio)), number) Then Return ""

        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Dim dt As New DataTable
        cmd.CommandText = "SELECT PortfolioNameAr, PortfolioNameEn FROM prtPortfolios WHERE Portfolio = @Portfolio"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Portfolio", number))
        cmd.Connection = mConnection
        ' Inside a transaction, the transaction's connection is used. Otherwise Fill opens a
        ' closed mConnection itself and closes it again afterwards.
        If Not trans Is Nothing Then cmd.Connection = trans.Connection
        cmd.Transaction = trans
        da.SelectCommand = cmd
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return ""

        Dim name As Object
        ' Language 0 picks the Arabic name and any other value picks the English one.
        If clsCommon.SystemSettings.CurentLanguage = 0 Then
            name = dt.Rows(0)("PortfolioNameAr")
        Else
            name = dt.Rows(0)("PortfolioNameEn")
        End If
        ' A null name in the chosen language returns "" and does not fall back to the other
        ' language.
        If IsDBNull(name) Then Return ""
        Return CStr(name)
    End Function

End Class
