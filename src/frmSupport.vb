' Backs up and restores a SQL Server database named by the user, and carries routines that rebuild
' navigation procedures, gateway tables and their insert procedures, post a fixed batch of
' transaction lines and insert one account. All of them share the single connection cnPririnor,
' whose connection string Load rebuilds before anything else opens it. Backup, restore, Load and
' MGateway open and close that connection themselves. AddP and AddDetails expect the caller to
' have opened it, and AddAccount opens it only when it is closed. The file paths for backup and
' restore come from the save and open dialog handlers, which must run first. Backup and restore
' also log through the user passed in by CurrentUser, which must be set before those buttons are
' used.
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Common.clsAccounting
Imports Common.clsCommon

''' <summary>
''' This is the maintenance form. On load it reads the database and file names from cmnSettings, it
''' backs up and restores that database through cnPririnor, and it opens frmShrink. AddP, MGateway,
''' AddDetails and AddAccount run their SQL on the same connection.
''' </summary>
Public Class frmSupport
    Inherits Common.frmGeneralForm
    ''' <summary>
    ''' Supplies cnPririnor.ConnectionString to Load. GetValue throws when the key is missing, and
    ''' Load makes that call before its Try, so a missing key stops Load before any setting is read.
    ''' </summary>
    Private configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
    ''' <summary>
    ''' Holds the user passed in through CurrentUser. Backup and restore log with it, and
    ''' btnShrink_Click hands it to frmShrink. It stays Nothing until the property is set.
    ''' </summary>
    Dim CommonUser As Common.clsSecurity
    ''' <summary>
    ''' Holds the backup file picked in btnBrows_Click, which btnRestor_Click then reads. It stays
    ''' Nothing until the open dialog has been used.
    ''' </summary>
    Dim path As String
    ''' <summary>
    ''' Holds the target file picked in btnBrows2_Click, which btnBackup_Click then reads. It stays
    ''' Nothing until the save dialog has been used.
    ''' </summary>
    Dim Savepath As String

    Public Sub New()
        MyBase.New()
        ' EnableVisualStyles runs before InitializeComponent, so the controls created there are
        ' drawn with visual styles. It has to run before any control exists to take effect.
        Application.EnableVisualStyles()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The property is write-only, so the form keeps the reference for its own calls and never
    ''' hands it back. Set it before backup, restore or shrink, or those paths work with Nothing.
    ''' </summary>
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs up the database named in txtDataBase to Savepath. The inner Try turns any error into a
    ''' message, and the outer Finally closes the connection on every path, including when Open
    ''' itself failed.
    ''' </summary>
    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackUp.Click
        Try
            Dim cmd As SqlCommand
            Try
                cmd = New SqlCommand

                cmd.Connection = cnPririnor
                ' Open throws if the connection is already open, for example while a caller of
                ' AddP holds it. That error lands in the inner Catch.
                cnPririnor.Open()


                ' BACKUP accepts variables for both the database name and the disk path, so both
                ' are sent as parameters rather than spliced into the text. INIT overwrites any
                ' backup sets already in the file, which leaves this one set alone in it; restore
                ' depends on that when it reads FILE = 1. NOFORMAT keeps the media header, SKIP
                ' ignores expiry on the sets being overwritten, and STATS = 10 asks the server for
                ' progress every ten percent.
                cmd.CommandText = "BACKUP DATABASE @DataBase TO  DISK = @Path WITH NOFORMAT, INIT," & _
                             "  NAME = N'Pririnor_Evnovik-Full Database Backup', SKIP, NOREWIND, NOUNLOAD,  STATS = 10"
                ' The name came from cmnSettings group 8 item 1 in Load, unless the user typed
                ' over it.
                cmd.Parameters.Add(New SqlParameter("@DataBase", txtDataBase.Text))
                ' If the save dialog was never used, Savepath is Nothing and no path value is
                ' supplied. The server then rejects the command, and the Catch shows the error.
                cmd.Parameters.Add(New SqlParameter("@Path", Savepath))

                ' This call blocks the form until the server finishes. A backup that runs longer
                ' than the command's CommandTimeout, 30 seconds unless changed, is cancelled with
                ' a timeout error.
                cmd.ExecuteNonQuery()
                ' Tag is changed right before the form itself is passed to AddLogFile, so it
                ' carries the name of the operation that just ran.
                Me.Tag = "Backup DataBase"
                ' If CurrentUser was never set, this throws NullReferenceException after the
                ' backup has already been written. The Catch then shows that message in place of
                ' the success box.
                Me.CommonUser.AddLogFile(Me, Me.CommonUser, Nothing)
                MessageBox.Show("Back Up Complete", "BackUp", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                ' Errors from Open, the BACKUP or the log call all end here as a message only.
                ' Nothing is rethrown, so the click handler returns normally every time.
                MessageBox.Show(ex.Message)
            End Try
        Finally
            ' Close on a connection that is already closed does nothing, so this line is harmless
            ' when Open failed.
            cnPririnor.Close()
        End Try
    End Sub


    ''' <summary>
    ''' This drops and recreates the TOP 1 navigation procedures for brkCustomers and cmnBrokers.
    ''' cnPririnor must already be open, because this method neither opens nor closes it.
    ''' </summary>
    Private Sub AddP()
        ' One command object serves every batch below. Each block replaces CommandText and runs it
        ' before the next one is built.
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand
            cmd.Connection = cnPririnor
            ' Each drop is guarded by a sysobjects lookup that also checks IsProcedure. The batch
            ' therefore succeeds whether or not the four brkCustomers procedures exist yet.
            cmd.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkCustomers_MoveFirst]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[brkCustomers_MoveFirst]; "
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkCustomers_MoveLast]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[brkCustomers_MoveLast];"
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkCustomers_MoveNext]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[brkCustomers_MoveNext];"
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkCustomers_MovePrevious]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            ' The trailing SET statements run in this drop batch and stay in force for the rest of
            ' the session on this open connection. SQL Server stores the QUOTED_IDENTIFIER and
            ' ANSI_NULLS settings with each procedure at creation time, so the CREATE batches
            ' below get both ON. For that to hold, this batch has to run first and on the same
            ' connection.
            cmd.CommandText &= "drop procedure [dbo].[brkCustomers_MovePrevious];" & _
"  SET QUOTED_IDENTIFIER ON;" & _
"SET ANSI_NULLS ON ;"
            cmd.ExecuteNonQuery()
            '************************************************

            cmd.CommandText = "CREATE PROCEDURE dbo.brkCustomers_MoveFirst " & _
"AS " & _
"SELECT TOP 1  ID, AccountNumber FROM brkCustomers order by AccountNumber"
            ' CREATE PROCEDURE must open its batch, and everything after AS to the end of the text
            ' becomes the body. That is why each procedure gets its own ExecuteNonQuery. MoveFirst
            ' returns the row with the lowest AccountNumber.
            cmd.ExecuteNonQuery()
            '==================================================

            cmd.CommandText = "CREATE PROCEDURE dbo.brkCustomers_MoveLast " & _
"AS " & _
"SELECT TOP 1  ID, AccountNumber FROM brkCustomers order by AccountNumber desc"
            ' MoveLast returns the row with the highest AccountNumber. The ordering uses only that
            ' column, so two rows with equal account numbers come back in no fixed order.
            cmd.ExecuteNonQuery()
            '==============================================================

            cmd.CommandText = "CREATE PROCEDURE dbo.brkCustomers_MoveNext @ID int " & _
"AS " & _
"SELECT TOP 1   ID,AccountNumber FROM brkCustomers Where AccountNumber>@ID order by AccountNumber"
            ' @ID is compared with AccountNumber, not with the ID column, so callers pass the
            ' current account number. With account numbers 100, 105 and 110, MoveNext 105 returns
            ' the row for 110, and MoveNext 110 returns an empty result rather than wrapping to
            ' 100.
            cmd.ExecuteNonQuery()
            '=========================================
            cmd.CommandText = "CREATE PROCEDURE dbo.brkCustomers_MovePrevious @ID int " & _
"AS " & _
"SELECT TOP 1  ID, AccountNumber FROM brkCustomers Where AccountNumber<@ID order by AccountNumber desc"
            ' Mirrors MoveNext. With the same rows, MovePrevious 105 returns 100 and MovePrevious
            ' 100 returns no row.
            cmd.ExecuteNonQuery()
            '************************************************
            '==================================================

            cmd.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MoveFirst]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            ' cmnBrokers gets two parallel sets of four procedures, eight names in all. The plain
            ' names filter on InternationalBroker = 0 and the _International names filter on 1.
            ' Each name is dropped only if sysobjects lists it as a procedure.
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MoveFirst]; "
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MoveFirst_International]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MoveFirst_International]; "

            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MoveLast]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MoveLast];"
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MoveLast_International]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MoveLast_International];"


            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MoveNext]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MoveNext]; "
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MoveNext_International]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MoveNext_International];"
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MovePrevious]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MovePrevious]; "
            cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnBrokers_MovePrevious_International]') and " & _
"OBJECTPROPERTY(id, N'IsProcedure') = 1) "
            cmd.CommandText &= "drop procedure [dbo].[cmnBrokers_MovePrevious_International];" & _
"SET QUOTED_IDENTIFIER ON;" & _
"SET ANSI_NULLS ON;"
            ' As with the brkCustomers batch, these trailing SETs leave the session with
            ' QUOTED_IDENTIFIER and ANSI_NULLS ON for the eight creates that follow.
            cmd.ExecuteNonQuery()
            '************************************************

            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MoveFirst " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where InternationalBroker=0 order by AccountNumber"
            ' The plain and _International versions differ only in the InternationalBroker value
            ' they match. A broker whose flag is neither 0 nor 1, or is NULL, is reached by
            ' neither chain.
            cmd.ExecuteNonQuery()
            '==================================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MoveFirst_International " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where InternationalBroker=1 order by AccountNumber"
            ' Returns Broker and AccountNumber for the lowest account number among rows flagged 1.
            cmd.ExecuteNonQuery()
            '==================================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MoveLast " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where InternationalBroker=0 order by AccountNumber desc"
            ' Returns the highest account number among rows flagged 0.
            cmd.ExecuteNonQuery()
            '==============================================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MoveLast_International " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where InternationalBroker=1 order by AccountNumber desc"
            ' Returns the highest account number among rows flagged 1.
            cmd.ExecuteNonQuery()
            '==============================================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MoveNext @ID int " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where AccountNumber>@ID and InternationalBroker=0 order by AccountNumber"
            ' The filter holds both the account number and the flag, so stepping stays inside one
            ' set. With local brokers 10 and 30 and an international broker 20, MoveNext 10
            ' returns 30 and never 20.
            cmd.ExecuteNonQuery()

            '=========================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MoveNext_International @ID int " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where AccountNumber>@ID and InternationalBroker=1 order by AccountNumber"
            ' Same stepping rule restricted to InternationalBroker = 1: from 20 in the example
            ' above, it returns the next international account number above 20, or no row.
            cmd.ExecuteNonQuery()

            '=========================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MovePrevious @ID int " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where AccountNumber<@ID and InternationalBroker=0 order by AccountNumber desc"
            ' Steps down within the local set. From 30 in the example it returns 10, skipping the
            ' international 20.
            cmd.ExecuteNonQuery()
            '=========================================
            cmd.CommandText = "CREATE PROCEDURE dbo.cmnBrokers_MovePrevious_International @ID int " & _
"AS " & _
"SELECT TOP 1 Broker,AccountNumber FROM cmnBrokers where AccountNumber<@ID and InternationalBroker=1 order by AccountNumber desc"
            ' This is the last of the eight broker procedures. The method returns right after it,
            ' leaving cnPririnor open for the caller to close.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A failure shows the message and ends the method without rethrowing. Nothing here
            ' runs in a transaction, so procedures dropped by an earlier batch but not yet
            ' recreated stay missing.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the cmnSettingsMGateway table with five fixed rows, the GetVoucher procedure, three
    ''' gateway tables with their insert procedures, and two error tables. It opens cnPririnor
    ''' itself and closes it in Finally. Unlike AddP, it rethrows any error to its caller. Every
    ''' table is dropped before it is created, so rows it held before are lost on each run.
    ''' </summary>
    Private Sub MGateway()
        Try
            Dim cmd As SqlCommand
            Try
                cmd = New SqlCommand
                cmd.Connection = cnPririnor
                ' Open throws InvalidOperationException if cnPririnor is already open, so this
                ' method cannot run inside a caller's open connection the way AddP does.
                cnPririnor.Open()

                '====================================================================================================================
                cmd.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[cmnSettingsMGateway]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)"
                ' The drop and the create share one batch, so on a rerun the old table is gone
                ' before the new definition is read.
                cmd.CommandText &= "drop table [dbo].[cmnSettingsMGateway] ; "

                cmd.CommandText &= "CREATE TABLE [dbo].[cmnSettingsMGateway] ("
                ' [Group] needs brackets because GROUP is a reserved word. The inserts below
                ' bracket it for the same reason.
                cmd.CommandText &= "[Market] [int] NOT NULL , [Group] [int] NOT NULL ,[Item] [int] NOT NULL ,"
                ' Arabic_CI_AS makes comparisons on Value ignore case but respect accents.
                cmd.CommandText &= "[Value] [nvarchar] (50) COLLATE Arabic_CI_AS NOT NULL ) ON [PRIMARY] ; "
                cmd.CommandText &= "ALTER TABLE [dbo].[cmnSettingsMGateway] WITH NOCHECK ADD "
                cmd.CommandText &= "CONSTRAINT [PK_cmnSettingsMGateway] PRIMARY KEY  CLUSTERED "
                ' The composite key allows each Market, Group and Item triple at most once, so a
                ' second insert of the same triple fails with a key violation.
                cmd.CommandText &= "( [Market],[Group],[Item] )  ON [PRIMARY] ;"
                cmd.ExecuteNonQuery()
                '====================================================================================================================
                cmd.CommandText = "Insert Into cmnSettingsMGateway(Market,[Group],item,Value) Values(1,1,1,'DSM'); "
                cmd.CommandText &= "Insert Into cmnSettingsMGateway(Market,[Group],item,Value) Values(1,1,2,'QAR'); "
                cmd.CommandText &= "Insert Into cmnSettingsMGateway(Market,[Group],item,Value) Values(1,1,3,'pririnor'); "
                ' All five rows use Market 1 and Group 1 with items 1 to 5, so they never collide
                ' on the key. The last two values are numeric literals, which SQL Server converts
                ' to nvarchar when storing them.
                cmd.CommandText &= "Insert Into cmnSettingsMGateway(Market,[Group],item,Value) Values(1,1,4,1234); "
                cmd.CommandText &= "Insert Into cmnSettingsMGateway(Market,[Group],item,Value) Values(1,1,5,1)"
                ' The table was created empty in the previous batch, so on a normal run these five
                ' inserts cannot hit a duplicate key.
                cmd.ExecuteNonQuery()
                '====================================================================================================================

                cmd.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[GetVoucher]') and " & _
    "OBJECTPROPERTY(id, N'IsProcedure') = 1) "
                ' Drops GetVoucher if present and sets both session options to ON for the CREATE
                ' that follows.
                cmd.CommandText &= "drop procedure [dbo].[GetVoucher]; SET QUOTED_IDENTIFIER ON; SET ANSI_NULLS ON  "
                cmd.ExecuteNonQuery()
                '====================================================================================================================

                cmd.CommandText = "CREATE PROCEDURE GetVoucher @id int " & _
    "AS " & _
    "SELECT   accTransactionHeader.VoucherDate, accTransactionHeader.VoucherNumber, accVoucherTypes.voucherDescriptionsAr," & _
    "accVoucherTypes.voucherDescriptionsEn, accTransactionDetails.Amount, accTransactionDetails.Sign, accTransactionDetails.CurrencyConversionRate," & _
    "accTransactionHeader.Status, accTransactionDetails.account, accTransactionHeader.voucherType, accAccounts.Parent,accAccounts.AccountNumber "
                ' The body returns one row per detail line of the transaction, joining header to
                ' details on transId, then to voucher types and accounts. These are inner joins,
                ' so a detail line whose voucher type or account has no match is left out.
                cmd.CommandText &= "FROM accTransactionHeader INNER JOIN accTransactionDetails ON accTransactionHeader.transId = accTransactionDetails.transId INNER JOIN " & _
    "accVoucherTypes ON accTransactionHeader.VoucherType = accVoucherTypes.VoucherType INNER JOIN " & _
    "accAccounts ON accTransactionDetails.Account = accAccounts.Account "
                ' The SET statements after the WHERE clause fall inside the procedure body,
                ' because the body runs to the end of the batch. They are not executed now, and
                ' the session keeps the ON settings from the drop batch.
                cmd.CommandText &= "WHERE     (accTransactionHeader.transId = @id) ; SET QUOTED_IDENTIFIER OFF ; SET ANSI_NULLS ON  ;"
                cmd.ExecuteNonQuery()
                '====================================================================================================================

                cmd.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMAccTransactionsGateway]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
                ' All five drops run in one batch before any CREATE, so none of the creates below
                ' can meet an existing table.
                cmd.CommandText &= "drop table [dbo].[brkMAccTransactionsGateway] ; "

                cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMCustomerCommissionGateway]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
                cmd.CommandText &= "drop table [dbo].[brkMCustomerCommissionGateway] ; "
                cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMCustomerGateway]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
                cmd.CommandText &= "drop table [dbo].[brkMCustomerGateway] ; "
                cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMGatewayErrors]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
                cmd.CommandText &= "drop table [dbo].[brkMGatewayErrors] ; "
                cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkPririnorGatewayErrors]') and OBJECTPROPERTY(id, N'IsUserTable') = 1) "
                cmd.CommandText &= "drop table [dbo].[brkPririnorGatewayErrors] ; "

                cmd.CommandText &= "CREATE TABLE [dbo].[brkMAccTransactionsGateway] ( "
                ' IDENTITY (1, 1) numbers rows from 1 upward. The matching insert procedure lists
                ' no ID, so the server always assigns it.
                cmd.CommandText &= "[ID] [bigint] IDENTITY (1, 1) NOT NULL ,"
                cmd.CommandText &= "[IntDate] [smalldatetime] NOT NULL ,"
                cmd.CommandText &= "[Date] [datetime] NOT NULL ,"
                cmd.CommandText &= "[TransID] [int] NOT NULL ,"
                cmd.CommandText &= "[CustomerNo] [int] NOT NULL ,"
                ' CustomerCashNo is the only nullable column in this table. The insert procedure
                ' still declares it, so callers pass NULL explicitly when there is none.
                cmd.CommandText &= "[CustomerCashNo] [int] NULL ,"
                cmd.CommandText &= "[Amount] [float] NOT NULL ,"
                cmd.CommandText &= "[Status] [int] NOT NULL "
                cmd.CommandText &= ") ON [PRIMARY] ; "
                cmd.ExecuteNonQuery()
                '====================================================================================================================

                cmd.CommandText = "CREATE TABLE [dbo].[brkMCustomerCommissionGateway] ("
                cmd.CommandText &= "[ID] [bigint] IDENTITY (1, 1) NOT NULL ,"
                cmd.CommandText &= "[IntDate] [smalldatetime] NOT NULL ,"
                cmd.CommandText &= "[Date] [datetime] NOT NULL ,"
                cmd.CommandText &= "[CustomerNo] [int] NOT NULL ,"
                ' Exchange account and code are both required here. The code column takes up to
                ' four characters.
                cmd.CommandText &= "[ExchangeAccount] [int] NOT NULL ,"
                cmd.CommandText &= "[ExchangeCode] [nvarchar] (4) COLLATE Arabic_CI_AS NOT NULL ,"
                cmd.CommandText &= "[OrderValueFrom] [float] NOT NULL ,"
                ' OrderValueFrom and OrderValueTo are plain floats. No constraint keeps From at or
                ' below To.
                cmd.CommandText &= "[OrderValueTo] [float] NOT NULL ,"
                cmd.CommandText &= "[FlatCommission] [float] NOT NULL ,"
                cmd.CommandText &= "[PercentageCommission] [float] NOT NULL ,"
                cmd.CommandText &= "[Status] [int] NOT NULL "
                cmd.CommandText &= ") ON [PRIMARY] ; "
                cmd.ExecuteNonQuery()
                '====================================================================================================================


                cmd.CommandText = "CREATE TABLE [dbo].[brkMCustomerGateway] ("
                cmd.CommandText &= "[ID] [bigint] IDENTITY (1, 1) NOT NULL ,"
                cmd.CommandText &= "[IntDate] [smalldatetime] NOT NULL ,"
                cmd.CommandText &= "[Date] [datetime] NOT NULL ,"
                cmd.CommandText &= "[CustomerNo] [int] NOT NULL ,"
                cmd.CommandText &= "[CustomerCashNo] [int] NULL ,"
                ' CurrencyCode takes up to three characters and ExchangeCode up to four. A longer
                ' value inserted directly into the table fails with a truncation error.
                cmd.CommandText &= "[CurrencyCode] [nvarchar] (3) COLLATE Arabic_CI_AS NOT NULL ,"
                cmd.CommandText &= "[ExchangeCode] [nvarchar] (4) COLLATE Arabic_CI_AS NOT NULL ,"
                cmd.CommandText &= "[ExchangeAccount] [int] NOT NULL ,"
                cmd.CommandText &= "[InvestorAccount] [int] NOT NULL ,"
                ' CommissionType is tinyint, so only 0 to 255 fits.
                cmd.CommandText &= "[CommissionType] [tinyint] NOT NULL ,"
                cmd.CommandText &= "[TransactionFee] [float] NOT NULL ,"
                cmd.CommandText &= "[CashAccountBalance] [float] NOT NULL ,"
                cmd.CommandText &= "[ODLimit] [float] NOT NULL ,"
                cmd.CommandText &= "[Margin] [float] NOT NULL ,"
                cmd.CommandText &= "[UnsettledSales] [int] NOT NULL ,"
                cmd.CommandText &= "[Status] [int] NOT NULL "
                cmd.CommandText &= ") ON [PRIMARY] ; "
                cmd.ExecuteNonQuery()
                '====================================================================================================================
                cmd.CommandText = "CREATE TABLE [dbo].[brkMGatewayErrors] ("
                cmd.CommandText &= "[Type] [int] NOT NULL ,"
                cmd.CommandText &= "[Date] [datetime] NOT NULL ,"
                cmd.CommandText &= "[ErrorMessage] [nvarchar] (500) COLLATE Arabic_CI_AS NOT NULL ,"
                ' RefID is bigint, the same type as the ID columns of the three gateway tables.
                cmd.CommandText &= "[RefID] [bigint] NOT NULL "
                cmd.CommandText &= ") ON [PRIMARY] ; "
                cmd.ExecuteNonQuery()
                '====================================================================================================================
                cmd.CommandText = "CREATE TABLE [dbo].[brkPririnorGatewayErrors] ("
                cmd.CommandText &= "[Date] [datetime] NOT NULL ,"
                cmd.CommandText &= "[ErrorMessage] [nvarchar] (500) COLLATE Arabic_CI_AS NOT NULL "
                cmd.CommandText &= ") ON [PRIMARY] ; "
                cmd.ExecuteNonQuery()
                '====================================================================================================================
                cmd.CommandText = "ALTER TABLE [dbo].[brkMAccTransactionsGateway] WITH NOCHECK ADD "
                ' The primary keys are added in one batch after all tables exist, one per gateway
                ' table and none on either error table. WITH NOCHECK matters only for existing
                ' rows, and these tables are still empty.
                cmd.CommandText &= "CONSTRAINT [PK_brkMAccTransactionsGateWay] PRIMARY KEY  CLUSTERED "
                cmd.CommandText &= "([ID])  ON [PRIMARY]  ; "

                cmd.CommandText &= "ALTER TABLE [dbo].[brkMCustomerCommissionGateway] WITH NOCHECK ADD "
                cmd.CommandText &= "CONSTRAINT [PK_brkMCustomerCommissionGateWay] PRIMARY KEY  CLUSTERED "
                cmd.CommandText &= "([ID])  ON [PRIMARY] ;"

                cmd.CommandText &= "ALTER TABLE [dbo].[brkMCustomerGateway] WITH NOCHECK ADD "
                cmd.CommandText &= "CONSTRAINT [PK_brkMCustomerGateWay] PRIMARY KEY  CLUSTERED "
                cmd.CommandText &= "([ID] )  ON [PRIMARY] ; "
                cmd.ExecuteNonQuery()
                '====================================================================================================================

                cmd.CommandText = "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMAccTransactionsGateway_Insert]') and OBJECTPROPERTY(id, N'IsProcedure') = 1) "
                ' Each insert procedure is dropped only if it exists. The SET at the end of this
                ' batch puts both options ON for the first CREATE below.
                cmd.CommandText &= "drop procedure [dbo].[brkMAccTransactionsGateway_Insert] ; "

                cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMCustomerCommissionGateway_Insert]') and OBJECTPROPERTY(id, N'IsProcedure') = 1) "
                cmd.CommandText &= "drop procedure [dbo].[brkMCustomerCommissionGateway_Insert] ; "

                cmd.CommandText &= "if exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[brkMCustomerGateway_Insert]') and OBJECTPROPERTY(id, N'IsProcedure') = 1) "
                cmd.CommandText &= "drop procedure [dbo].[brkMCustomerGateway_Insert] ; "

                cmd.CommandText &= "SET QUOTED_IDENTIFIER ON ; SET ANSI_NULLS ON  "
                cmd.ExecuteNonQuery()

                '====================================================================================================================
                cmd.CommandText = "CREATE PROCEDURE dbo.brkMAccTransactionsGateway_Insert "

                ' @Status is tinyint while the column is int, so only 0 to 255 can pass through
                ' this procedure.
                cmd.CommandText &= "(@IntDate datetime,@Date smalldatetime,@TransID int,@CustomerNo int, @CustomerCashNo int,@Amount float,@Status tinyint ) AS "
                cmd.CommandText &= "INSERT INTO brkMAccTransactionsGateway(IntDate,[Date],TransID,CustomerNo, CustomerCashNo,  Amount,  Status) "
                cmd.CommandText &= "VALUES (@IntDate,@Date,@TransID,@CustomerNo,  @CustomerCashNo, @Amount, @Status) "
                ' These SETs again become part of the procedure body and do not run at creation.
                cmd.CommandText &= "; SET QUOTED_IDENTIFIER OFF ; SET ANSI_NULLS ON ; "
                cmd.ExecuteNonQuery()
                ' This separate batch turns both options ON for the session before the next
                ' CREATE, because the SETs in the previous text became part of the procedure and
                ' did not run.
                cmd.CommandText = "SET QUOTED_IDENTIFIER ON ; SET ANSI_NULLS ON ; "
                cmd.ExecuteNonQuery()

                cmd.CommandText = "CREATE PROCEDURE dbo.brkMCustomerCommissionGateway_Insert "
                ' A procedure parameter silently cuts an over-long argument to its declared size.
                ' A five-character exchange code passed here is therefore stored as its first four
                ' characters, where a direct insert into the column would fail.
                cmd.CommandText &= "(@IntDate datetime,@Date smalldatetime,@CustomerNo int,@ExchangeAccount int,@ExchangeCode nvarchar(4),@OrderValueFrom float,@OrderValueTo float,@FlatCommission float,@PercentageCommission	 float,@Status tinyint) AS "
                cmd.CommandText &= "INSERT INTO brkMCustomerCommissionGateway(IntDate,[Date],CustomerNo, ExchangeAccount,  ExchangeCode, OrderValueFrom, OrderValueTo, FlatCommission, PercentageCommission,Status) "
                cmd.CommandText &= "VALUES (@IntDate,@Date,@CustomerNo, @ExchangeAccount,  @ExchangeCode, @OrderValueFrom, @OrderValueTo, @FlatCommission, @PercentageCommission, @Status) "
                cmd.CommandText &= "; SET QUOTED_IDENTIFIER OFF ; SET ANSI_NULLS ON ; "
                '====================================================================================================================
                cmd.ExecuteNonQuery()
                ' Same role as the earlier separate SET batch, now before the third CREATE.
                cmd.CommandText = "SET QUOTED_IDENTIFIER ON ; SET ANSI_NULLS ON ; "
                cmd.ExecuteNonQuery()

                cmd.CommandText = "CREATE PROCEDURE dbo.brkMCustomerGateway_Insert "
                ' The fifteen parameters map one to one onto the fifteen columns in the same
                ' order. Adding a column means changing the table, this parameter list, the column
                ' list and the VALUES list together.
                cmd.CommandText &= "(@IntDate datetime,@Date smalldatetime,@CustomerNo int,@CustomerCashNo int,@CurrencyCode nvarchar(3),@ExchangeCode nvarchar(4),@ExchangeAccount int,@InvestorAccount int,@CommissionType tinyint,@TransactionFee float,@CashAccountBalance float,@ODLimit float,@Margin float,@UnsettledSales int,@Status tinyint) AS "
                cmd.CommandText &= "INSERT INTO brkMCustomerGateway(IntDate,[Date],CustomerNo, CustomerCashNo, CurrencyCode, ExchangeCode, ExchangeAccount, InvestorAccount, CommissionType, TransactionFee, CashAccountBalance, ODLimit, Margin, UnsettledSales, Status) "
                cmd.CommandText &= "VALUES (@IntDate,@Date,@CustomerNo, @CustomerCashNo, @CurrencyCode, @ExchangeCode, @ExchangeAccount, @InvestorAccount, @CommissionType, @TransactionFee,@CashAccountBalance, @ODLimit, @Margin, @UnsettledSales,@Status) "
                ' No separate SET batch follows this last create, so the session ends with the
                ' options as the drop batch left them.
                cmd.CommandText &= "; SET QUOTED_IDENTIFIER OFF ; SET ANSI_NULLS ON ;"
                '==================================================
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                ' The rethrow leaves the method only after the outer Finally has closed the
                ' connection, so callers never receive an open cnPririnor from a failure.
                Throw ex
            End Try
        Finally
            ' This Close runs on success and failure alike. Any later method that expects an open
            ' connection must open it again.
            cnPririnor.Close()
        End Try
    End Sub
    ''' <summary>
    ''' This posts a fixed list of detail lines inside trs, each with 156596 as the first argument.
    ''' The caller owns trs and its commit or rollback, so cnPririnor must already be open with trs
    ''' begun on it.
    ''' </summary>
    Private Function AddDetails(ByVal trs As SqlClient.SqlTransaction) As Boolean
        ' The Try wraps every call, so the first call that throws skips all the calls after it.
        Try
            Dim accounting As New Common.clsAccounting
            ' The clsAccounting instance is built fresh on each run and given cnPririnor. trs is
            ' passed on every call, so it must be a transaction begun on that same connection.
            accounting.Connection = cnPririnor
            ' There are 205 calls, each passing in order: the fixed 156596, an amount, 1 or -1, an
            ' Arabic and an English description, an integer that varies by line, 1.0, and trs. The
            ' calls run from the lowest value of that integer to the highest.
            accounting.AddTransactionDetail(156596, 7368295.2, 1, " وساطة قطر1/14/2007", " Brokerage -  1/14/2007", 6, 1.0, trs)
            accounting.AddTransactionDetail(156596, 571977.82, 1, "فاتورة 997 بيع 9614 QSHS @ 59.49", "Invoice 997 Selling - 9614 - QSHS @ 59.49", 159, 1.0, trs)
            accounting.AddTransactionDetail(156596, 608934.18, -1, "فاتورة 693 شراء 5000 QIBK @ 121.79", "Invoice 693 Buying -5000 - QIBK @ 121.79", 159, 1.0, trs)
            accounting.AddTransactionDetail(156596, 575911.88, 1, "فاتورة 998 بيع 35000 MARK @ 16.45", "Invoice 998 Selling - 35000 - MARK @ 16.45", 166, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1458700.93, -1, "فاتورة 694 شراء 12000 QIBK @ 121.56", "Invoice 694 Buying -12000 - QIBK @ 121.56", 166, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1308588.75, -1, "فاتورة 695 شراء 50000 BRES @ 26.17", "Invoice 695 Buying -50000 - BRES @ 26.17", 242, 1.0, trs)
            accounting.AddTransactionDetail(156596, 241863.3, -1, "فاتورة 696 شراء 2000 QIBK @ 120.93", "Invoice 696 Buying -2000 - QIBK @ 120.93", 451, 1.0, trs)
            accounting.AddTransactionDetail(156596, 18153.98, -1, "فاتورة 697 شراء 691 BRES @ 26.27", "Invoice 697 Buying -691 - BRES @ 26.27", 503, 1.0, trs)
            accounting.AddTransactionDetail(156596, 14318.26, -1, "فاتورة 698 شراء 545 BRES @ 26.27", "Invoice 698 Buying -545 - BRES @ 26.27", 628, 1.0, trs)
            accounting.AddTransactionDetail(156596, 81275.88, 1, "فاتورة 999 بيع 1000 IQCD @ 81.28", "Invoice 999 Selling - 1000 - IQCD @ 81.28", 724, 1.0, trs)
            accounting.AddTransactionDetail(156596, 81724.12, -1, "فاتورة 699 شراء 1000 IQCD @ 81.72", "Invoice 699 Buying -1000 - IQCD @ 81.72", 724, 1.0, trs)
            accounting.AddTransactionDetail(156596, 14539.88, -1, "فاتورة 700 شراء 1000 GCCD @ 14.54", "Invoice 700 Buying -1000 - GCCD @ 14.54", 797, 1.0, trs)
            accounting.AddTransactionDetail(156596, 84231, -1, "فاتورة 701 شراء 5000 MARK @ 16.85", "Invoice 701 Buying -5000 - MARK @ 16.85", 870, 1.0, trs)
            accounting.AddTransactionDetail(156596, 91029.64, -1, "فاتورة 702 شراء 3400 BRES @ 26.77", "Invoice 702 Buying -3400 - BRES @ 26.77", 1060, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11605.83, -1, "فاتورة 703 شراء 120 AKHI @ 96.72", "Invoice 703 Buying -120 - AKHI @ 96.72", 1095, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11488.32, 1, "فاتورة 1001 بيع 120 AKHI @ 95.74", "Invoice 1001 Selling - 120 - AKHI @ 95.74", 1115, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1197564.56, -1, "فاتورة 704 شراء 12500 AKHI @ 95.81", "Invoice 704 Buying -12500 - AKHI @ 95.81", 1115, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2008860.61, -1, "فاتورة 705 شراء 120000 MARK @ 16.74", "Invoice 705 Buying -120000 - MARK @ 16.74", 1115, 1.0, trs)
            accounting.AddTransactionDetail(156596, 226069.99, -1, "فاتورة 706 شراء 5000 QIMD @ 45.21", "Invoice 706 Buying -5000 - QIMD @ 45.21", 1366, 1.0, trs)
            accounting.AddTransactionDetail(156596, 575077.12, -1, "فاتورة 707 شراء 7000 IQCD @ 82.15", "Invoice 707 Buying -7000 - IQCD @ 82.15", 1366, 1.0, trs)
            accounting.AddTransactionDetail(156596, 75496.81, 1, "فاتورة 1004 بيع 4326 MARK @ 17.45", "Invoice 1004 Selling - 4326 - MARK @ 17.45", 1385, 1.0, trs)
            accounting.AddTransactionDetail(156596, 84231, -1, "فاتورة 709 شراء 5000 MARK @ 16.85", "Invoice 709 Buying -5000 - MARK @ 16.85", 1385, 1.0, trs)
            accounting.AddTransactionDetail(156596, 130141.12, 1, "فاتورة 1003 بيع 5000 BRES @ 26.03", "Invoice 1003 Selling - 5000 - BRES @ 26.03", 1385, 1.0, trs)
            accounting.AddTransactionDetail(156596, 133365.75, -1, "فاتورة 708 شراء 5000 BRES @ 26.67", "Invoice 708 Buying -5000 - BRES @ 26.67", 1385, 1.0, trs)
            accounting.AddTransactionDetail(156596, 504767.86, 1, "فاتورة 1006 بيع 5000 QISI @ 100.95", "Invoice 1006 Selling - 5000 - QISI @ 100.95", 2389, 1.0, trs)
            accounting.AddTransactionDetail(156596, 6162635.12, 1, "فاتورة 1005 بيع 51360 QIBK @ 119.99", "Invoice 1005 Selling - 51360 - QIBK @ 119.99", 2389, 1.0, trs)
            accounting.AddTransactionDetail(156596, 7937251.37, 1, "فاتورة 1007 بيع 464067 MARK @ 17.1", "Invoice 1007 Selling - 464067 - MARK @ 17.1", 2389, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13459860.63, -1, "فاتورة 711 شراء 799949 MARK @ 16.83", "Invoice 711 Buying -799949 - MARK @ 16.83", 2389, 1.0, trs)
            accounting.AddTransactionDetail(156596, 575578.5, -1, "فاتورة 712 شراء 7000 IQCD @ 82.23", "Invoice 712 Buying -7000 - IQCD @ 82.23", 2390, 1.0, trs)
            accounting.AddTransactionDetail(156596, 960008.18, -1, "فاتورة 713 شراء 56619 MARK @ 16.96", "Invoice 713 Buying -56619 - MARK @ 16.96", 2390, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1379233.95, 1, "فاتورة 1008 بيع 81619 MARK @ 16.9", "Invoice 1008 Selling - 81619 - MARK @ 16.9", 2390, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1804, 1, "فاتورة 1010 بيع 131 MCGS @ 13.77", "Invoice 1010 Selling - 131 - MCGS @ 13.77", 2738, 1.0, trs)
            accounting.AddTransactionDetail(156596, 29294.72, 1, "فاتورة 1009 بيع 245 QIBK @ 119.57", "Invoice 1009 Selling - 245 - QIBK @ 119.57", 2738, 1.0, trs)
            accounting.AddTransactionDetail(156596, 16846.2, -1, "فاتورة 714 شراء 1000 MARK @ 16.85", "Invoice 714 Buying -1000 - MARK @ 16.85", 3124, 1.0, trs)
            accounting.AddTransactionDetail(156596, 16654.08, 1, "فاتورة 1011 بيع 1000 MARK @ 16.65", "Invoice 1011 Selling - 1000 - MARK @ 16.65", 3214, 1.0, trs)
            accounting.AddTransactionDetail(156596, 43081.2, 1, "فاتورة 1013 بيع 1200 QRES @ 35.9", "Invoice 1013 Selling - 1200 - QRES @ 35.9", 3637, 1.0, trs)
            accounting.AddTransactionDetail(156596, 275605.8, 1, "فاتورة 1014 بيع 3194 ABQK @ 86.29", "Invoice 1014 Selling - 3194 - ABQK @ 86.29", 3815, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1208313.75, -1, "فاتورة 716 شراء 10000 QIBK @ 120.83", "Invoice 716 Buying -10000 - QIBK @ 120.83", 3835, 1.0, trs)
            accounting.AddTransactionDetail(156596, 182696.2, 1, "فاتورة 1016 بيع 2000 CBQK @ 91.35", "Invoice 1016 Selling - 2000 - CBQK @ 91.35", 3946, 1.0, trs)
            accounting.AddTransactionDetail(156596, 318866.9, 1, "فاتورة 1015 بيع 2669 QIBK @ 119.47", "Invoice 1015 Selling - 2669 - QIBK @ 119.47", 3946, 1.0, trs)
            accounting.AddTransactionDetail(156596, 57758.4, -1, "فاتورة 717 شراء 4000 GWCS @ 14.44", "Invoice 717 Buying -4000 - GWCS @ 14.44", 3957, 1.0, trs)
            accounting.AddTransactionDetail(156596, 72198, -1, "فاتورة 718 شراء 5000 GCCD @ 14.44", "Invoice 718 Buying -5000 - GCCD @ 14.44", 3957, 1.0, trs)
            accounting.AddTransactionDetail(156596, 106307.85, 1, "فاتورة 1017 بيع 881 QIBK @ 120.67", "Invoice 1017 Selling - 881 - QIBK @ 120.67", 3960, 1.0, trs)
            accounting.AddTransactionDetail(156596, 120330, -1, "فاتورة 719 شراء 1000 QIBK @ 120.33", "Invoice 719 Buying -1000 - QIBK @ 120.33", 4052, 1.0, trs)
            accounting.AddTransactionDetail(156596, 84367.35, 1, "فاتورة 1019 بيع 3000 DBIS @ 28.12", "Invoice 1019 Selling - 3000 - DBIS @ 28.12", 4065, 1.0, trs)
            accounting.AddTransactionDetail(156596, 727165.19, 1, "فاتورة 1018 بيع 6000 QIIK @ 121.19", "Invoice 1018 Selling - 6000 - QIIK @ 121.19", 4065, 1.0, trs)
            accounting.AddTransactionDetail(156596, 35898.45, -1, "فاتورة 720 شراء 1000 QRES @ 35.9", "Invoice 720 Buying -1000 - QRES @ 35.9", 4117, 1.0, trs)
            accounting.AddTransactionDetail(156596, 156059.06, 1, "فاتورة 1020 بيع 1500 QISI @ 104.04", "Invoice 1020 Selling - 1500 - QISI @ 104.04", 4504, 1.0, trs)
            accounting.AddTransactionDetail(156596, 173756.51, -1, "فاتورة 721 شراء 1700 QISI @ 102.21", "Invoice 721 Buying -1700 - QISI @ 102.21", 4504, 1.0, trs)
            accounting.AddTransactionDetail(156596, 311042.28, 1, "فاتورة 1021 بيع 27000 QGTS @ 11.52", "Invoice 1021 Selling - 27000 - QGTS @ 11.52", 4504, 1.0, trs)
            accounting.AddTransactionDetail(156596, 481119.45, -1, "فاتورة 722 شراء 32000 SIIS @ 15.03", "Invoice 722 Buying -32000 - SIIS @ 15.03", 4504, 1.0, trs)
            accounting.AddTransactionDetail(156596, 214236.52, 1, "فاتورة 1022 بيع 19000 QGTS @ 11.28", "Invoice 1022 Selling - 19000 - QGTS @ 11.28", 4793, 1.0, trs)
            accounting.AddTransactionDetail(156596, 219066.78, -1, "فاتورة 723 شراء 13000 MARK @ 16.85", "Invoice 723 Buying -13000 - MARK @ 16.85", 4793, 1.0, trs)
            accounting.AddTransactionDetail(156596, 23079.86, 1, "فاتورة 1023 بيع 2085 QGTS @ 11.07", "Invoice 1023 Selling - 2085 - QGTS @ 11.07", 5429, 1.0, trs)
            accounting.AddTransactionDetail(156596, 12574.48, -1, "فاتورة 724 شراء 1100 QGTS @ 11.43", "Invoice 724 Buying -1100 - QGTS @ 11.43", 5524, 1.0, trs)
            accounting.AddTransactionDetail(156596, 12117.23, -1, "فاتورة 725 شراء 1060 QGTS @ 11.43", "Invoice 725 Buying -1060 - QGTS @ 11.43", 5525, 1.0, trs)
            accounting.AddTransactionDetail(156596, 486333.75, -1, "فاتورة 726 شراء 5000 AKHI @ 97.27", "Invoice 726 Buying -5000 - AKHI @ 97.27", 5580, 1.0, trs)
            accounting.AddTransactionDetail(156596, 166310.59, -1, "فاتورة 727 شراء 5000 UDCD @ 33.26", "Invoice 727 Buying -5000 - UDCD @ 33.26", 5904, 1.0, trs)
            accounting.AddTransactionDetail(156596, 238631.66, 1, "فاتورة 1025 بيع 1963 QIBK @ 121.56", "Invoice 1025 Selling - 1963 - QIBK @ 121.56", 5904, 1.0, trs)
            accounting.AddTransactionDetail(156596, 526602.88, -1, "فاتورة 728 شراء 20000 BRES @ 26.33", "Invoice 728 Buying -20000 - BRES @ 26.33", 5904, 1.0, trs)
            accounting.AddTransactionDetail(156596, 783859.15, 1, "فاتورة 1026 بيع 30000 BRES @ 26.13", "Invoice 1026 Selling - 30000 - BRES @ 26.13", 5904, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1330649.25, -1, "فاتورة 729 شراء 80000 MARK @ 16.63", "Invoice 729 Buying -80000 - MARK @ 16.63", 5904, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1356260, 1, "فاتورة 1027 بيع 80000 MARK @ 16.95", "Invoice 1027 Selling - 80000 - MARK @ 16.95", 5904, 1.0, trs)
            accounting.AddTransactionDetail(156596, 264726, -1, "فاتورة 730 شراء 10000 BRES @ 26.47", "Invoice 730 Buying -10000 - BRES @ 26.47", 5969, 1.0, trs)
            accounting.AddTransactionDetail(156596, 25925.49, -1, "فاتورة 731 شراء 2288 QGTS @ 11.33", "Invoice 731 Buying -2288 - QGTS @ 11.33", 6504, 1.0, trs)
            accounting.AddTransactionDetail(156596, 18219.76, 1, "فاتورة 1028 بيع 700 BRES @ 26.03", "Invoice 1028 Selling - 700 - BRES @ 26.03", 7989, 1.0, trs)
            accounting.AddTransactionDetail(156596, 18550.88, -1, "فاتورة 733 شراء 500 QRES @ 37.1", "Invoice 733 Buying -500 - QRES @ 37.1", 7989, 1.0, trs)
            accounting.AddTransactionDetail(156596, 66191.53, -1, "فاتورة 732 شراء 805 IQCD @ 82.23", "Invoice 732 Buying -805 - IQCD @ 82.23", 7989, 1.0, trs)
            accounting.AddTransactionDetail(156596, 24116.14, -1, "فاتورة 734 شراء 650 QRES @ 37.1", "Invoice 734 Buying -650 - QRES @ 37.1", 8184, 1.0, trs)
            accounting.AddTransactionDetail(156596, 24361.8, -1, "فاتورة 735 شراء 2150 QGTS @ 11.33", "Invoice 735 Buying -2150 - QGTS @ 11.33", 8184, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15106.43, -1, "فاتورة 736 شراء 575 BRES @ 26.27", "Invoice 736 Buying -575 - BRES @ 26.27", 8236, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15106.43, -1, "فاتورة 737 شراء 575 BRES @ 26.27", "Invoice 737 Buying -575 - BRES @ 26.27", 8237, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15106.43, -1, "فاتورة 738 شراء 575 BRES @ 26.27", "Invoice 738 Buying -575 - BRES @ 26.27", 8238, 1.0, trs)
            accounting.AddTransactionDetail(156596, 83228.25, -1, "فاتورة 739 شراء 5000 MARK @ 16.65", "Invoice 739 Buying -5000 - MARK @ 16.65", 8548, 1.0, trs)
            accounting.AddTransactionDetail(156596, 118408.73, -1, "فاتورة 740 شراء 4456 BRES @ 26.57", "Invoice 740 Buying -4456 - BRES @ 26.57", 8635, 1.0, trs)
            accounting.AddTransactionDetail(156596, 179748.95, -1, "فاتورة 741 شراء 10864 MARK @ 16.55", "Invoice 741 Buying -10864 - MARK @ 16.55", 8635, 1.0, trs)
            accounting.AddTransactionDetail(156596, 10930, -1, "فاتورة 744 شراء 1000 QMLS @ 10.93", "Invoice 744 Buying -1000 - QMLS @ 10.93", 8731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 22361.32, -1, "فاتورة 745 شراء 2000 QGTS @ 11.18", "Invoice 745 Buying -2000 - QGTS @ 11.18", 8731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 25922.59, -1, "فاتورة 743 شراء 1735 SIIS @ 14.94", "Invoice 743 Buying -1735 - SIIS @ 14.94", 8731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 33291.3, -1, "فاتورة 742 شراء 1000 UDCD @ 33.29", "Invoice 742 Buying -1000 - UDCD @ 33.29", 8731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 69334.41, 1, "فاتورة 1030 بيع 4136 MARK @ 16.76", "Invoice 1030 Selling - 4136 - MARK @ 16.76", 8731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 28222.17, 1, "فاتورة 1031 بيع 1000 DBIS @ 28.22", "Invoice 1031 Selling - 1000 - DBIS @ 28.22", 8770, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11003.06, 1, "فاتورة 1032 بيع 994 QGTS @ 11.07", "Invoice 1032 Selling - 994 - QGTS @ 11.07", 8940, 1.0, trs)
            accounting.AddTransactionDetail(156596, 18004.38, -1, "فاتورة 746 شراء 1575 QGTS @ 11.43", "Invoice 746 Buying -1575 - QGTS @ 11.43", 8968, 1.0, trs)
            accounting.AddTransactionDetail(156596, 53851.5, 1, "فاتورة 1034 بيع 2000 BRES @ 26.93", "Invoice 1034 Selling - 2000 - BRES @ 26.93", 9005, 1.0, trs)
            accounting.AddTransactionDetail(156596, 65006.95, 1, "فاتورة 1033 بيع 750 ABQK @ 86.68", "Invoice 1033 Selling - 750 - ABQK @ 86.68", 9005, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1654849.62, 1, "فاتورة 1035 بيع 150000 QGTS @ 11.03", "Invoice 1035 Selling - 150000 - QGTS @ 11.03", 9104, 1.0, trs)
            accounting.AddTransactionDetail(156596, 40687.8, 1, "فاتورة 1036 بيع 400 QATI @ 101.72", "Invoice 1036 Selling - 400 - QATI @ 101.72", 9123, 1.0, trs)
            accounting.AddTransactionDetail(156596, 48091.89, -1, "فاتورة 747 شراء 400 QIBK @ 120.23", "Invoice 747 Buying -400 - QIBK @ 120.23", 9123, 1.0, trs)
            accounting.AddTransactionDetail(156596, 51441.08, -1, "فاتورة 748 شراء 3000 MARK @ 17.15", "Invoice 748 Buying -3000 - MARK @ 17.15", 9123, 1.0, trs)
            accounting.AddTransactionDetail(156596, 163247.7, -1, "فاتورة 749 شراء 2000 IQCD @ 81.62", "Invoice 749 Buying -2000 - IQCD @ 81.62", 9143, 1.0, trs)
            accounting.AddTransactionDetail(156596, 31789.18, -1, "فاتورة 750 شراء 262 QIIK @ 121.33", "Invoice 750 Buying -262 - QIIK @ 121.33", 9219, 1.0, trs)
            accounting.AddTransactionDetail(156596, 119570.27, 1, "فاتورة 1037 بيع 1000 QIBK @ 119.57", "Invoice 1037 Selling - 1000 - QIBK @ 119.57", 9219, 1.0, trs)
            accounting.AddTransactionDetail(156596, 26427.12, 1, "فاتورة 1038 بيع 1000 BRES @ 26.43", "Invoice 1038 Selling - 1000 - BRES @ 26.43", 11567, 1.0, trs)
            accounting.AddTransactionDetail(156596, 23734.55, 1, "فاتورة 1039 بيع 200 QIBK @ 118.67", "Invoice 1039 Selling - 200 - QIBK @ 118.67", 11801, 1.0, trs)
            accounting.AddTransactionDetail(156596, 51494.01, 1, "فاتورة 1040 بيع 1560 UDCD @ 33.01", "Invoice 1040 Selling - 1560 - UDCD @ 33.01", 12570, 1.0, trs)
            accounting.AddTransactionDetail(156596, 274.2, 1, "فاتورة 1042 بيع 26 QGTS @ 10.55", "Invoice 1042 Selling - 26 - QGTS @ 10.55", 13468, 1.0, trs)
            accounting.AddTransactionDetail(156596, 48011.66, -1, "فاتورة 751 شراء 2800 MARK @ 17.15", "Invoice 751 Buying -2800 - MARK @ 17.15", 14043, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3310, 1, "فاتورة 1044 بيع 200 MARK @ 16.55", "Invoice 1044 Selling - 200 - MARK @ 16.55", 14265, 1.0, trs)
            accounting.AddTransactionDetail(156596, 16846.2, -1, "فاتورة 755 شراء 1000 MARK @ 16.85", "Invoice 755 Buying -1000 - MARK @ 16.85", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 144195.45, -1, "فاتورة 753 شراء 4000 QRES @ 36.05", "Invoice 753 Buying -4000 - QRES @ 36.05", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 148590.25, 1, "فاتورة 1046 بيع 10000 SIIS @ 14.86", "Invoice 1046 Selling - 10000 - SIIS @ 14.86", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 243129.55, 1, "فاتورة 1045 بيع 2000 QIBK @ 121.56", "Invoice 1045 Selling - 2000 - QIBK @ 121.56", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 261717.75, -1, "فاتورة 754 شراء 10000 BRES @ 26.17", "Invoice 754 Buying -10000 - BRES @ 26.17", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 265268.5, 1, "فاتورة 1047 بيع 10000 BRES @ 26.53", "Invoice 1047 Selling - 10000 - BRES @ 26.53", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 400136.55, -1, "فاتورة 752 شراء 3344 QIBK @ 119.66", "Invoice 752 Buying -3344 - QIBK @ 119.66", 15577, 1.0, trs)
            accounting.AddTransactionDetail(156596, 399640.19, -1, "فاتورة 757 شراء 4418 DHBK @ 90.46", "Invoice 757 Buying -4418 - DHBK @ 90.46", 17343, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11474.36, 1, "فاتورة 1050 بيع 1046 QGTS @ 10.97", "Invoice 1050 Selling - 1046 - QGTS @ 10.97", 19477, 1.0, trs)
            accounting.AddTransactionDetail(156596, 291, 1, "فاتورة 1051 بيع 3 QGRI @ 97", "Invoice 1051 Selling - 3 - QGRI @ 97", 20633, 1.0, trs)
            accounting.AddTransactionDetail(156596, 348, -1, "فاتورة 759 شراء 3 QGRI @ 116", "Invoice 759 Buying -3 - QGRI @ 116", 20633, 1.0, trs)
            accounting.AddTransactionDetail(156596, 54699.16, 1, "فاتورة 1052 بيع 1500 QRES @ 36.47", "Invoice 1052 Selling - 1500 - QRES @ 36.47", 20633, 1.0, trs)
            accounting.AddTransactionDetail(156596, 55351.8, -1, "فاتورة 760 شراء 1500 QRES @ 36.9", "Invoice 760 Buying -1500 - QRES @ 36.9", 20633, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3974, 1, "فاتورة 1053 بيع 104 QRES @ 38.21", "Invoice 1053 Selling - 104 - QRES @ 38.21", 20928, 1.0, trs)
            accounting.AddTransactionDetail(156596, 12117.23, -1, "فاتورة 761 شراء 1060 QGTS @ 11.43", "Invoice 761 Buying -1060 - QGTS @ 11.43", 21410, 1.0, trs)
            accounting.AddTransactionDetail(156596, 36099, -1, "فاتورة 764 شراء 300 QIBK @ 120.33", "Invoice 764 Buying -300 - QIBK @ 120.33", 25142, 1.0, trs)
            accounting.AddTransactionDetail(156596, 26327.4, 1, "فاتورة 1056 بيع 1000 BRES @ 26.33", "Invoice 1056 Selling - 1000 - BRES @ 26.33", 25589, 1.0, trs)
            accounting.AddTransactionDetail(156596, 16753.8, 1, "فاتورة 1057 بيع 1500 QGTS @ 11.17", "Invoice 1057 Selling - 1500 - QGTS @ 11.17", 25618, 1.0, trs)
            accounting.AddTransactionDetail(156596, 10209, -1, "فاتورة 766 شراء 390 BRES @ 26.18", "Invoice 766 Buying -390 - BRES @ 26.18", 25658, 1.0, trs)
            accounting.AddTransactionDetail(156596, 10315.5, 1, "فاتورة 1058 بيع 627 MARK @ 16.45", "Invoice 1058 Selling - 627 - MARK @ 16.45", 25658, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1170, -1, "فاتورة 767 شراء 100 QGTS @ 11.7", "Invoice 767 Buying -100 - QGTS @ 11.7", 25812, 1.0, trs)
            accounting.AddTransactionDetail(156596, 7230, -1, "فاتورة 769 شراء 500 GCCD @ 14.46", "Invoice 769 Buying -500 - GCCD @ 14.46", 26048, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13136.02, -1, "فاتورة 768 شراء 500 BRES @ 26.27", "Invoice 768 Buying -500 - BRES @ 26.27", 26048, 1.0, trs)
            accounting.AddTransactionDetail(156596, 7230, -1, "فاتورة 771 شراء 500 GCCD @ 14.46", "Invoice 771 Buying -500 - GCCD @ 14.46", 26050, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13186.16, -1, "فاتورة 770 شراء 500 BRES @ 26.37", "Invoice 770 Buying -500 - BRES @ 26.37", 26050, 1.0, trs)
            accounting.AddTransactionDetail(156596, 10969.75, 1, "فاتورة 1059 بيع 1000 QMLS @ 10.97", "Invoice 1059 Selling - 1000 - QMLS @ 10.97", 26102, 1.0, trs)
            accounting.AddTransactionDetail(156596, 26472.6, -1, "فاتورة 772 شراء 1000 BRES @ 26.47", "Invoice 772 Buying -1000 - BRES @ 26.47", 26102, 1.0, trs)
            accounting.AddTransactionDetail(156596, 29079.75, -1, "فاتورة 774 شراء 2000 GCCD @ 14.54", "Invoice 774 Buying -2000 - GCCD @ 14.54", 26102, 1.0, trs)
            accounting.AddTransactionDetail(156596, 51158.92, 1, "فاتورة 1061 بيع 3000 MARK @ 17.05", "Invoice 1061 Selling - 3000 - MARK @ 17.05", 26102, 1.0, trs)
            accounting.AddTransactionDetail(156596, 52255.9, 1, "فاتورة 1060 بيع 2000 BRES @ 26.13", "Invoice 1060 Selling - 2000 - BRES @ 26.13", 26102, 1.0, trs)
            accounting.AddTransactionDetail(156596, 84431.55, -1, "فاتورة 773 شراء 5000 MARK @ 16.89", "Invoice 773 Buying -5000 - MARK @ 16.89", 26102, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11767.55, 1, "فاتورة 1062 بيع 1000 QGTS @ 11.77", "Invoice 1062 Selling - 1000 - QGTS @ 11.77", 26236, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13168.11, -1, "فاتورة 776 شراء 490 BRES @ 26.87", "Invoice 776 Buying -490 - BRES @ 26.87", 26236, 1.0, trs)
            accounting.AddTransactionDetail(156596, 99186.49, 1, "فاتورة 1063 بيع 6800 GCCD @ 14.59", "Invoice 1063 Selling - 6800 - GCCD @ 14.59", 26242, 1.0, trs)
            accounting.AddTransactionDetail(156596, 99693.4, -1, "فاتورة 777 شراء 6800 GCCD @ 14.66", "Invoice 777 Buying -6800 - GCCD @ 14.66", 26242, 1.0, trs)
            accounting.AddTransactionDetail(156596, 9490, -1, "فاتورة 778 شراء 110 DHBK @ 86.27", "Invoice 778 Buying -110 - DHBK @ 86.27", 26395, 1.0, trs)
            ' One integer can carry several lines of either sign. 26395 appears here with 1 for
            ' 9870, right after the line with -1 for 9490.
            accounting.AddTransactionDetail(156596, 9870, 1, "فاتورة 1064 بيع 110 DHBK @ 89.73", "Invoice 1064 Selling - 110 - DHBK @ 89.73", 26395, 1.0, trs)
            accounting.AddTransactionDetail(156596, 50538.6, -1, "فاتورة 780 شراء 3000 MARK @ 16.85", "Invoice 780 Buying -3000 - MARK @ 16.85", 26430, 1.0, trs)
            accounting.AddTransactionDetail(156596, 50859.75, 1, "فاتورة 1065 بيع 3000 MARK @ 16.95", "Invoice 1065 Selling - 3000 - MARK @ 16.95", 26430, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11970.43, -1, "فاتورة 782 شراء 829 GCCD @ 14.44", "Invoice 782 Buying -829 - GCCD @ 14.44", 26522, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13186.16, -1, "فاتورة 781 شراء 500 BRES @ 26.37", "Invoice 781 Buying -500 - BRES @ 26.37", 26522, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13163.7, 1, "فاتورة 1066 بيع 1200 QGTS @ 10.97", "Invoice 1066 Selling - 1200 - QGTS @ 10.97", 26778, 1.0, trs)
            accounting.AddTransactionDetail(156596, 12153.33, -1, "فاتورة 789 شراء 100 QIIK @ 121.53", "Invoice 789 Buying -100 - QIIK @ 121.53", 26807, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3645, 1, "فاتورة 1072 بيع 250 GCCD @ 14.58", "Invoice 1072 Selling - 250 - GCCD @ 14.58", 28976, 1.0, trs)
            accounting.AddTransactionDetail(156596, 13764.05, 1, "فاتورة 1071 بيع 515 BRES @ 26.73", "Invoice 1071 Selling - 515 - BRES @ 26.73", 28976, 1.0, trs)
            accounting.AddTransactionDetail(156596, 17719.94, 1, "فاتورة 1073 بيع 1064 MARK @ 16.65", "Invoice 1073 Selling - 1064 - MARK @ 16.65", 29708, 1.0, trs)
            accounting.AddTransactionDetail(156596, 17719.94, 1, "فاتورة 1077 بيع 1064 MARK @ 16.65", "Invoice 1077 Selling - 1064 - MARK @ 16.65", 30670, 1.0, trs)
            accounting.AddTransactionDetail(156596, 8370, 1, "فاتورة 1081 بيع 500 MARK @ 16.74", "Invoice 1081 Selling - 500 - MARK @ 16.74", 31719, 1.0, trs)
            accounting.AddTransactionDetail(156596, 14369.97, 1, "فاتورة 1080 بيع 1264 QGTS @ 11.37", "Invoice 1080 Selling - 1264 - QGTS @ 11.37", 31719, 1.0, trs)
            accounting.AddTransactionDetail(156596, 8220, 1, "فاتورة 1082 بيع 500 MARK @ 16.44", "Invoice 1082 Selling - 500 - MARK @ 16.44", 32224, 1.0, trs)
            accounting.AddTransactionDetail(156596, 20208.27, 1, "فاتورة 1083 بيع 1192 MARK @ 16.95", "Invoice 1083 Selling - 1192 - MARK @ 16.95", 32845, 1.0, trs)
            ' These three lines share the integer 33294. Their descriptions are a commission and
            ' two revenue entries rather than invoices, and all three use 1.
            accounting.AddTransactionDetail(156596, 36593.54, 1, "عمولة سوق بتاريخ 1/14/2007", "Market Commission 1/14/2007", 33294, 1.0, trs)
            accounting.AddTransactionDetail(156596, 65226.34, 1, "ايراد عمولة بيع اسهم بتاريخ 1/14/2007", "Revenue Of Selling Shares As Date 1/14/2007", 33294, 1.0, trs)
            accounting.AddTransactionDetail(156596, 81147.14, 1, "ايراد عمولة شراء اسهم بتاريخ 1/14/2007", "Revenue Of Buying Shares As Date 1/14/2007", 33294, 1.0, trs)
            accounting.AddTransactionDetail(156596, 124131.7, 1, "فاتورة 1002 بيع 1046 QIBK @ 118.67", "Invoice 1002 Selling - 1046 - QIBK @ 118.67", 83840, 1.0, trs)
            accounting.AddTransactionDetail(156596, 5290, -1, "فاتورة 765 شراء 200 BRES @ 26.45", "Invoice 765 Buying -200 - BRES @ 26.45", 83896, 1.0, trs)
            accounting.AddTransactionDetail(156596, 11767.55, 1, "فاتورة 1000 بيع 50 QNBK @ 235.35", "Invoice 1000 Selling - 50 - QNBK @ 235.35", 84508, 1.0, trs)
            accounting.AddTransactionDetail(156596, 17719.94, 1, "فاتورة 1084 بيع 1064 MARK @ 16.65", "Invoice 1084 Selling - 1064 - MARK @ 16.65", 91050, 1.0, trs)
            accounting.AddTransactionDetail(156596, 17719.94, 1, "فاتورة 1085 بيع 1064 MARK @ 16.65", "Invoice 1085 Selling - 1064 - MARK @ 16.65", 91051, 1.0, trs)
            accounting.AddTransactionDetail(156596, 254949.19, -1, "فاتورة 783 شراء 22500 QGTS @ 11.33", "Invoice 783 Buying -22500 - QGTS @ 11.33", 91968, 1.0, trs)
            accounting.AddTransactionDetail(156596, 222610.5, -1, "فاتورة 715 شراء 20000 QGTS @ 11.13", "Invoice 715 Buying -20000 - QGTS @ 11.13", 92220, 1.0, trs)
            accounting.AddTransactionDetail(156596, 225378.5, 1, "فاتورة 1012 بيع 20000 QGTS @ 11.27", "Invoice 1012 Selling - 20000 - QGTS @ 11.27", 92220, 1.0, trs)
            accounting.AddTransactionDetail(156596, 178064.57, 1, "فاتورة 1041 بيع 6838 BRES @ 26.04", "Invoice 1041 Selling - 6838 - BRES @ 26.04", 92708, 1.0, trs)
            accounting.AddTransactionDetail(156596, 80119.72, -1, "فاتورة 790 شراء 4700 MARK @ 17.05", "Invoice 790 Buying -4700 - MARK @ 17.05", 93612, 1.0, trs)
            accounting.AddTransactionDetail(156596, 80820.34, 1, "فاتورة 1090 بيع 672 QIBK @ 120.27", "Invoice 1090 Selling - 672 - QIBK @ 120.27", 93612, 1.0, trs)
            accounting.AddTransactionDetail(156596, 219775.53, -1, "فاتورة 787 شراء 8302 BRES @ 26.47", "Invoice 787 Buying -8302 - BRES @ 26.47", 93644, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1203300, -1, "فاتورة 786 شراء 10000 QIBK @ 120.33", "Invoice 786 Buying -10000 - QIBK @ 120.33", 93644, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1454489.12, 1, "فاتورة 1067 بيع 12000 QIBK @ 121.21", "Invoice 1067 Selling - 12000 - QIBK @ 121.21", 93644, 1.0, trs)
            accounting.AddTransactionDetail(156596, 8320, 1, "فاتورة 1070 بيع 500 MARK @ 16.64", "Invoice 1070 Selling - 500 - MARK @ 16.64", 93679, 1.0, trs)
            accounting.AddTransactionDetail(156596, 108297, -1, "فاتورة 775 شراء 900 QIBK @ 120.33", "Invoice 775 Buying -900 - QIBK @ 120.33", 95303, 1.0, trs)
            accounting.AddTransactionDetail(156596, 135972.9, -1, "فاتورة 784 شراء 565 QTEL @ 240.66", "Invoice 784 Buying -565 - QTEL @ 240.66", 95326, 1.0, trs)
            accounting.AddTransactionDetail(156596, 9810, 1, "فاتورة 1089 بيع 600 MARK @ 16.35", "Invoice 1089 Selling - 600 - MARK @ 16.35", 95608, 1.0, trs)
            accounting.AddTransactionDetail(156596, 1315372.75, 1, "فاتورة 1054 بيع 50000 BRES @ 26.31", "Invoice 1054 Selling - 50000 - BRES @ 26.31", 95731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2617177.5, -1, "فاتورة 763 شراء 100000 BRES @ 26.17", "Invoice 763 Buying -100000 - BRES @ 26.17", 95731, 1.0, trs)
            accounting.AddTransactionDetail(156596, 239.6, -1, "فاتورة 762 شراء 8 BRES @ 29.95", "Invoice 762 Buying -8 - BRES @ 29.95", 96118, 1.0, trs)
            accounting.AddTransactionDetail(156596, 9380, -1, "فاتورة 785 شراء 550 MARK @ 17.05", "Invoice 785 Buying -550 - MARK @ 17.05", 96216, 1.0, trs)
            accounting.AddTransactionDetail(156596, 721980, -1, "فاتورة 779 شراء 3000 QTEL @ 240.66", "Invoice 779 Buying -3000 - QTEL @ 240.66", 96258, 1.0, trs)
            accounting.AddTransactionDetail(156596, 39120.42, 1, "فاتورة 1029 بيع 1503 BRES @ 26.03", "Invoice 1029 Selling - 1503 - BRES @ 26.03", 96269, 1.0, trs)
            accounting.AddTransactionDetail(156596, 6690, -1, "فاتورة 788 شراء 600 QGTS @ 11.15", "Invoice 788 Buying -600 - QGTS @ 11.15", 96288, 1.0, trs)
            accounting.AddTransactionDetail(156596, 152819.1, -1, "فاتورة 710 شراء 4000 QRES @ 38.2", "Invoice 710 Buying -4000 - QRES @ 38.2", 96446, 1.0, trs)
            accounting.AddTransactionDetail(156596, 80993.26, 1, "فاتورة 1024 بيع 2400 FFCK @ 33.75", "Invoice 1024 Selling - 2400 - FFCK @ 33.75", 96447, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15329.74, 1, "فاتورة 1043 بيع 1281 QGTS @ 11.97", "Invoice 1043 Selling - 1281 - QGTS @ 11.97", 96448, 1.0, trs)
            accounting.AddTransactionDetail(156596, 14686.58, -1, "فاتورة 756 شراء 1267 QGTS @ 11.59", "Invoice 756 Buying -1267 - QGTS @ 11.59", 96449, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3812.5, 1, "فاتورة 1049 بيع 265 GCCD @ 14.39", "Invoice 1049 Selling - 265 - GCCD @ 14.39", 96450, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15688.74, 1, "فاتورة 1048 بيع 1368 QGTS @ 11.47", "Invoice 1048 Selling - 1368 - QGTS @ 11.47", 96450, 1.0, trs)
            accounting.AddTransactionDetail(156596, 74519.36, -1, "فاتورة 758 شراء 4450 MARK @ 16.75", "Invoice 758 Buying -4450 - MARK @ 16.75", 96451, 1.0, trs)
            accounting.AddTransactionDetail(156596, 9010, 1, "فاتورة 1055 بيع 800 QGTS @ 11.26", "Invoice 1055 Selling - 800 - QGTS @ 11.26", 96452, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3812.5, 1, "فاتورة 1069 بيع 265 GCCD @ 14.39", "Invoice 1069 Selling - 265 - GCCD @ 14.39", 96453, 1.0, trs)
            accounting.AddTransactionDetail(156596, 4165.2, 1, "فاتورة 1068 بيع 368 QGTS @ 11.32", "Invoice 1068 Selling - 368 - QGTS @ 11.32", 96453, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3595, 1, "فاتورة 1075 بيع 250 GCCD @ 14.38", "Invoice 1075 Selling - 250 - GCCD @ 14.38", 96454, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15552.32, 1, "فاتورة 1074 بيع 1368 QGTS @ 11.37", "Invoice 1074 Selling - 1368 - QGTS @ 11.37", 96454, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15688.74, 1, "فاتورة 1076 بيع 1368 QGTS @ 11.47", "Invoice 1076 Selling - 1368 - QGTS @ 11.47", 96455, 1.0, trs)
            accounting.AddTransactionDetail(156596, 15688.74, 1, "فاتورة 1078 بيع 1368 QGTS @ 11.47", "Invoice 1078 Selling - 1368 - QGTS @ 11.47", 96456, 1.0, trs)
            accounting.AddTransactionDetail(156596, 17187.01, 1, "فاتورة 1079 بيع 1032 MARK @ 16.65", "Invoice 1079 Selling - 1032 - MARK @ 16.65", 96457, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3645, 1, "فاتورة 1087 بيع 250 GCCD @ 14.58", "Invoice 1087 Selling - 250 - GCCD @ 14.58", 96458, 1.0, trs)
            accounting.AddTransactionDetail(156596, 22378.3, 1, "فاتورة 1086 بيع 1320 MARK @ 16.95", "Invoice 1086 Selling - 1320 - MARK @ 16.95", 96458, 1.0, trs)
            accounting.AddTransactionDetail(156596, 3645, 1, "فاتورة 1088 بيع 250 GCCD @ 14.58", "Invoice 1088 Selling - 250 - GCCD @ 14.58", 96459, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2324.7, 1, "فاتورة 1091 بيع 141 MARK @ 16.49", "Invoice 1091 Selling - 141 - MARK @ 16.49", 96460, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2324.7, 1, "فاتورة 1092 بيع 141 MARK @ 16.49", "Invoice 1092 Selling - 141 - MARK @ 16.49", 96461, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2324.7, 1, "فاتورة 1093 بيع 141 MARK @ 16.49", "Invoice 1093 Selling - 141 - MARK @ 16.49", 96462, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2296.5, 1, "فاتورة 1094 بيع 141 MARK @ 16.29", "Invoice 1094 Selling - 141 - MARK @ 16.29", 96463, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2296.5, 1, "فاتورة 1095 بيع 141 MARK @ 16.29", "Invoice 1095 Selling - 141 - MARK @ 16.29", 96464, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2367, 1, "فاتورة 1096 بيع 141 MARK @ 16.79", "Invoice 1096 Selling - 141 - MARK @ 16.79", 96465, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2367, 1, "فاتورة 1097 بيع 141 MARK @ 16.79", "Invoice 1097 Selling - 141 - MARK @ 16.79", 96466, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2367, 1, "فاتورة 1098 بيع 141 MARK @ 16.79", "Invoice 1098 Selling - 141 - MARK @ 16.79", 96467, 1.0, trs)
            accounting.AddTransactionDetail(156596, 2367, 1, "فاتورة 1099 بيع 141 MARK @ 16.79", "Invoice 1099 Selling - 141 - MARK @ 16.79", 96468, 1.0, trs)
            ' This is reached only when all 205 calls have returned without throwing. A caller can
            ' use a True result to decide whether to commit trs.
            Return True
        Catch ex As Exception
            ' A failure shows the message, stops and returns False. Lines already added stay in trs
            ' until the caller ends it.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' This inserts an account through accAccounts_Insert. It opens cnPririnor only when it is
    ''' closed, so it can run on a caller's open connection. When the caller has begun a transaction
    ''' on that connection, Transaction must be that transaction or SqlClient rejects the command.
    ''' Errors pass up to the caller.
    ''' </summary>
    Public Function AddAccount(ByVal accountNumber As String, ByVal NameAr As String, ByVal ShortNameAr As String, ByVal NameEn As String, ByVal ShortNameEn As String, ByVal parent As Integer, ByVal level As Integer, ByVal Currency As Integer, ByVal accountNature As Integer, ByVal accountClassification As Integer, Optional ByVal Transaction As SqlTransaction = Nothing) As Integer
        ' Records whether this call opened the connection. Finally then closes it only in that
        ' case, leaving a caller's open connection and transaction alone.
        Dim bClose As Boolean
        Try
            ' Only the Closed state triggers Open. An already open connection is used as is.
            If cnPririnor.State = ConnectionState.Closed Then
                cnPririnor.Open()
                bClose = True
            End If
            Dim cmd As New SqlCommand
            ' With CommandType StoredProcedure, SqlClient binds parameters by name. The order of
            ' the Add calls therefore need not match the procedure's parameter order.
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "accAccounts_Insert"
            cmd.Connection = cnPririnor
            ' Nothing leaves the command outside any transaction. A transaction begun on another
            ' connection makes ExecuteNonQuery throw.
            cmd.Transaction = Transaction
            cmd.Parameters.Add(New SqlParameter("@AccountNumber", accountNumber))
            cmd.Parameters.Add(New SqlParameter("@NameAr", NameAr))
            cmd.Parameters.Add(New SqlParameter("@ShortNameAr", ShortNameAr))
            cmd.Parameters.Add(New SqlParameter("@NameEn", NameEn))
            cmd.Parameters.Add(New SqlParameter("@ShortNameEn", ShortNameEn))
            cmd.Parameters.Add(New SqlParameter("@Currency", Currency))
            cmd.Parameters.Add(New SqlParameter("@Parent", parent))
            ' level is sent under the name @Param1, so that is the name the procedure must
            ' declare.
            cmd.Parameters.Add(New SqlParameter("@Param1", level))
            ' @fileDate is not an argument of this method. It is read from
            ' Common.clsCommon.SystemSettings.CurrentDate at the moment of the call.
            cmd.Parameters.Add(New SqlParameter("@fileDate", Common.clsCommon.SystemSettings.CurrentDate))
            cmd.Parameters.Add(New SqlParameter("@accountClassification", accountClassification))
            cmd.Parameters.Add(New SqlParameter("@accountNature", accountNature))
            ' The row count from ExecuteNonQuery is discarded, so success means only that no
            ' exception was raised.
            cmd.ExecuteNonQuery()
        Catch Ex As Exception
            ' The rethrown exception reaches the caller after Finally has run.
            Throw Ex
        Finally
            ' If Open itself threw, bClose is still False and nothing is closed. If Open
            ' succeeded, the connection is closed even when the insert failed.
            If bClose Then cnPririnor.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds the connection string, then reads group 8 items 1 to 3 of cmnSettings into the
    ''' database name, data file and log file boxes. Each item is a separate query on one open
    ''' connection.
    ''' </summary>
    Private Sub frmSupport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sec As New AppSettings.clsSecurity
        sec.Developer = "Pririnor Soft Developer"

        ' This read sits outside the Try below, so a missing key surfaces as an unhandled error
        ' from Load.
        Dim cnstr As String = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        ' This replaces the string set in InitializeComponent with the configured one plus the
        ' password from AppSettings.clsSecurity. Every later Open on cnPririnor uses it.
        cnPririnor.ConnectionString = cnstr & ";password=" & sec.DataSourcePassword
        Try
            Dim cmd As New SqlCommand
            cmd.Connection = cnPririnor

            ' This is the first Open after the connection string was replaced, so every query
            ' below uses the rebuilt string.
            cnPririnor.Open()

            ' Only the first row returned is used. If no row exists, the text box keeps the value
            ' the designer gave it.
            cmd.CommandText = "SELECT [Value] FROM cmnSettings WHERE ([Group] = 8)AND (Item = 1)"
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                ' dr(0) is converted to String implicitly. A NULL Value arrives as DBNull, which
                ' does not convert, so the Catch shows the error and the later items are not read.
                txtDataBase.Text = dr(0)
            End If
            ' The reader must close before the next ExecuteReader. A SqlConnection without MARS
            ' allows only one open reader at a time.
            dr.Close()
            cmd.CommandText = "SELECT [Value] FROM cmnSettings WHERE ([Group] = 8)AND (Item = 2)"
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Item 2 fills txtDataFile, under the same first-row and unchanged-on-empty rules
                ' as item 1.
                txtDataFile.Text = dr(0)
            End If
            dr.Close()
            cmd.CommandText = "SELECT [Value] FROM cmnSettings WHERE ([Group] = 8)AND (Item = 3)"
            dr = cmd.ExecuteReader
            If dr.Read Then
                ' Item 3 fills txtLogFile under the same rules.
                txtLogFile.Text = dr(0)
            End If
            dr.Close()

        Catch ex As Exception
            ' Errors are shown, not rethrown, so the form still opens with whatever fields were
            ' filled before the failure.
            MessageBox.Show(ex.Message)
        Finally
            ' Closing the connection also ends any reader a failure left open.
            cnPririnor.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmShrink modally with the same user. ShowDialog blocks this form until frmShrink
    ''' closes.
    ''' </summary>
    Private Sub btnShrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShrink.Click
        Dim frm As frmShrink
        frm = New frmShrink
        frm.CurrentUser = Me.CommonUser
        frm.ShowDialog()
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Closing the form ends only this dialog. cnPririnor is already closed after each handler
        ' here.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the database named in txtDataBase from path, with the same open, log and close
    ''' pattern as btnBackup_Click.
    ''' </summary>
    Private Sub btnRestor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestor.Click
        Try
            Dim cmd As SqlCommand
            Try
                cmd = New SqlCommand

                cmd.Connection = cnPririnor
                cnPririnor.Open()

                ' FILE = 1 reads the first backup set in the file, and a file written by
                ' btnBackup_Click with INIT holds only that one. REPLACE lets the restore
                ' overwrite an existing database of that name. RESTORE needs sole use of the
                ' target database, so it fails while other sessions are using it.
                cmd.CommandText = "RESTORE DATABASE @DataBase FROM  DISK = @Path WITH  FILE = 1,  NOUNLOAD,  REPLACE,  STATS = 10"
                cmd.Parameters.Add(New SqlParameter("@DataBase", txtDataBase.Text))
                ' path comes from btnBrows_Click and is Nothing if the open dialog was never used,
                ' in which case the server rejects the command.
                cmd.Parameters.Add(New SqlParameter("@Path", path))
                cmd.ExecuteNonQuery()
                Me.Tag = "Restore DataBase"
                ' As in backup, a missing CurrentUser throws here after the restore has already
                ' finished, and the Catch shows that error instead of the success box.
                Me.CommonUser.AddLogFile(Me, Me.CommonUser, Nothing)
                MessageBox.Show("Restore Complete", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Finally
            ' Runs on every path, so the connection is closed even after a failed Open or RESTORE.
            cnPririnor.Close()
        End Try
    End Sub
    Private Sub btnBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrows.Click
        ' The dialog result is not checked. After Cancel, whatever FileName then holds is still
        ' copied into path.
        OpenFileDialog.ShowDialog()
        path = OpenFileDialog.FileName
        ' Restore reads the path field, not this text box, so editing the box by hand does not
        ' change which file is restored.
        txtbath.Text = path
    End Sub
    Private Sub btnBrows2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrows2.Click
        SaveFileDialog.ShowDialog()
        ' As with the open dialog, the result is not checked, so Cancel still copies FileName.
        Savepath = SaveFileDialog.FileName
        ' Backup reads Savepath, not txtbathSave.Text, so typing a path into the box has no effect
        ' on where the backup is written.
        txtbathSave.Text = Savepath
    End Sub

End Class
