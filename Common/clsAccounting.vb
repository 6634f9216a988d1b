''' <summary>
''' Postings to the accounts.
''' </summary>
Public Class clsAccounting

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
    ''' Adds one line to the transaction TransId inside trans. Sign is 1 or -1.
    ''' </summary>
    Public Sub AddTransactionDetail(ByVal TransId As Integer, ByVal Amount As Double, ByVal Sign As Integer, ByVal DescriptionAr As String, ByVal DescriptionEn As String, ByVal Account As Integer, ByVal ConversionRate As Double, ByVal trans As SqlClient.SqlTransaction)
        Dim cmd As New SqlClient.SqlCommand
        cmd.Connection = mConnection
        ' With a transaction, its own connection replaces mConnection, because a command must run
        ' on the connection its transaction belongs to. With trans Nothing, mConnection is used,
        ' and it must already be open because nothing here opens it.
        If Not trans Is Nothing Then cmd.Connection = trans.Connection
        cmd.Transaction = trans
        cmd.CommandText = "INSERT INTO accTransactionDetails (transId, Amount, Sign, DescriptionAr, DescriptionEn, account, CurrencyConversionRate) " & _
                          "VALUES (@transId, @Amount, @Sign, @DescriptionAr, @DescriptionEn, @account, @CurrencyConversionRate)"
        cmd.Parameters.Add(New SqlClient.SqlParameter("@transId", TransId))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Amount", Amount))
        ' Amount and Sign are stored separately and Amount is not negated, so a -1 line for 100 is
        ' stored as Amount 100 with Sign -1, not as -100.
        cmd.Parameters.Add(New SqlClient.SqlParameter("@Sign", Sign))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@DescriptionAr", DescriptionAr))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@DescriptionEn", DescriptionEn))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@account", Account))
        ' The rate is stored beside Amount and is not applied to it here.
        cmd.Parameters.Add(New SqlClient.SqlParameter("@CurrencyConversionRate", ConversionRate))
        cmd.ExecuteNonQuery()
    End Sub

End Class
