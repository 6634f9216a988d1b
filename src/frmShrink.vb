' Lets a user shrink a SQL Server database's transaction log from a form. On load it reads the
' database name, data file name and log file name from the cmnSettings table into read-only text
' boxes, which ChkEdit can unlock for editing. The shrink button sends one T-SQL batch built from
' those boxes over the shared cnPririnor connection. Afterwards shrink is disabled and retry
' enabled, and retry sends the same batch after dropping any leftover DummyTrans table. Each
' handler opens cnPririnor and closes it in Finally, so the connection is held only while a
' handler runs.
Imports System.Data.SqlClient

Public Class frmShrink
    Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
    Dim CommonUser As Common.clsSecurity
    ''' <summary>
    ''' Has only a setter. The shrink handler later calls AddLogFile on the stored user, so this
    ''' must be assigned before a shrink is run.
    ''' </summary>
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property
    Private Sub frmShrink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As New AppSettings.clsSecurity
        x.Developer = "Pririnor Soft Developer"
        Dim _CnStr As String = CType(configurationAppSettings.GetValue("cnPririnor.ConnectionString", GetType(System.String)), String)
        ' The configured connection string is completed with a password field taken from the
        ' AppSettings.clsSecurity instance.
        cnPririnor.ConnectionString = _CnStr & ";password=" & x.DataSourcePassword
        ' The three name boxes and retry start disabled. ChkEdit unlocks the boxes, and only a
        ' finished shrink attempt enables retry.
        txtDataBase.Enabled = False
        txtDataFile.Enabled = False
        txtLogFile.Enabled = False
        btnRetry.Enabled = False

        Try
            Dim cmdSettings As New SqlCommand
            cmdSettings.Connection = cnPririnor
            cnPririnor.Open()
            ' Group 8 items 1, 2 and 3 hold the database, data file and log file names. Each
            ' reader is closed before the next query reuses the command on the same connection.
            ' When a row is missing, the box keeps its designer text.
            cmdSettings.CommandText = "SELECT [Value] FROM cmnSettings WHERE ([Group] = 8)AND (Item = 1)"
            Dim dr As SqlDataReader = cmdSettings.ExecuteReader
            If dr.Read Then
                txtDataBase.Text = dr(0)
            End If
            dr.Close()
            cmdSettings.CommandText = "SELECT [Value] FROM cmnSettings WHERE ([Group] = 8)AND (Item = 2)"
            dr = cmdSettings.ExecuteReader
            If dr.Read Then
                txtDataFile.Text = dr(0)
            End If
            dr.Close()
            cmdSettings.CommandText = "SELECT [Value] FROM cmnSettings WHERE ([Group] = 8)AND (Item = 3)"
            dr = cmdSettings.ExecuteReader
            If dr.Read Then
                txtLogFile.Text = dr(0)
            End If
            dr.Close()
        Catch ex As Exception
            ' Any failure, such as an unreachable server, only shows the message, and boxes
            ' already filled keep their values.
            MessageBox.Show(ex.Message)
        Finally
            cnPririnor.Close()
        End Try
    End Sub
    Private Sub btnShrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShrink.Click
        Try
            Dim cmd As New SqlCommand
            cmd.Connection = cnPririnor
            cnPririnor.Open()

            ' Brackets in the database name are doubled, so My]Db becomes [My]]Db], and quotes in
            ' the log name are doubled for the string literal. Sizes from sysfiles are 8K pages,
            ' so 12800 pages gives 12800*8/1024 = 100 MB. The batch shrinks the log toward 1 MB
            ' and truncates it. Then, for at most 10 minutes and while the size still equals the
            ' original, it runs insert/delete pairs on 8000-byte DummyTrans rows and truncates
            ' again. Each pass runs OriginalSize/16 pairs, capped at 50000, so 12800 pages give
            ' 800.
            cmd.CommandText = "SET NOCOUNT ON " & _
            "DECLARE @LogicalFileName sysname,@MaxMinutes INT,@NewSize INT " & _
            "USE [" + txtDataBase.Text.Replace("]", "]]") + "] " & _
            "SELECT @LogicalFileName = '" + txtLogFile.Text.Replace("'", "''") + "',@MaxMinutes = 10,@NewSize = 1 " & _
            "DECLARE @OriginalSize int " & _
            "SELECT @OriginalSize = size " & _
            "FROM sysfiles " & _
            "WHERE name = @LogicalFileName " & _
            "SELECT 'Original Size of ' + db_name() + ' LOG is ' + " & _
            "CONVERT(VARCHAR(30),@OriginalSize) + ' 8K pages or ' + " & _
            "CONVERT(VARCHAR(30),(@OriginalSize*8/1024)) + 'MB' " & _
            "FROM sysfiles " & _
            "WHERE name = @LogicalFileName " & _
            "CREATE TABLE DummyTrans (DummyColumn char (8000) not null) " & _
            "DECLARE @Counter INT,@StartTime DATETIME,@TruncLog VARCHAR(255) " & _
            "SELECT @StartTime = GETDATE(), @TruncLog = 'BACKUP LOG ['+ db_name() + '] WITH TRUNCATE_ONLY' " & _
            "DBCC SHRINKFILE (@LogicalFileName, @NewSize) " & _
            "EXEC (@TruncLog) " & _
            "WHILE @MaxMinutes > DATEDIFF (mi, @StartTime, GETDATE()) " & _
            "AND @OriginalSize = (SELECT size FROM sysfiles WHERE name = @LogicalFileName) " & _
            "AND (@OriginalSize * 8 /1024) > @NewSize " & _
            "BEGIN " & _
            "SELECT @Counter = 0 " & _
            "WHILE ((@Counter < @OriginalSize / 16) AND (@Counter < 50000)) " & _
            "BEGIN " & _
            "INSERT DummyTrans VALUES ('Fill Log') " & _
            "DELETE DummyTrans " & _
            "SELECT @Counter = @Counter + 1 " & _
            "END " & _
            "EXEC (@TruncLog) " & _
            "END " & _
            "SELECT 'Final Size of ' + db_name() + ' LOG is ' +  " & _
            "CONVERT(VARCHAR(30),size) + ' 8K pages or ' + " & _
            "CONVERT(VARCHAR(30),(size*8/1024)) + 'MB' " & _
            "FROM sysfiles " & _
            "WHERE name = @LogicalFileName " & _
            "DROP TABLE DummyTrans " & _
            "PRINT '*** Perform a full database backup ***' " & _
            "SET NOCOUNT OFF"

            ' The script may run up to its 10 minutes, longer than a command's default 30 seconds.
            cmd.CommandTimeout = 0
            ' ExecuteNonQuery discards the size rows the batch selects, so only success or failure
            ' reaches the form.
            cmd.ExecuteNonQuery()
            ' The action is logged through the current user only after the batch has completed.
            CommonUser.AddLogFile(Me, CommonUser, Nothing)
            MessageBox.Show("Done")
        Catch ex As Exception
            ' The message says the data is in use or the server cannot be reached, and asks the
            ' user to press retry.
            MessageBox.Show("البيانات في حالة استخدام او ان الجهاز لا يستطيع الوصول للجهاز الموجود عليه البيانات الرجاء،الضغط على إعادة المحاولة", "معلومة", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            cnPririnor.Close()
            ' Runs whether or not the batch succeeded, so shrink can be attempted only once per
            ' form load and later attempts go through retry.
            btnShrink.Enabled = False
            btnRetry.Enabled = True
        End Try
    End Sub

    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        Try
            Dim cmd As New SqlCommand
            cmd.Connection = cnPririnor
            cnPririnor.Open()
            ' The retry drops a DummyTrans table left by an interrupted run first, when there is one;
            ' otherwise the CREATE TABLE later in the same batch would fail on the existing table.
            cmd.CommandText = "USE [" + txtDataBase.Text.Replace("]", "]]") + "] IF OBJECT_ID('[dbo].[DummyTrans]') IS NOT NULL DROP TABLE [dbo].[DummyTrans];"

            ' The same batch as the shrink button, appended after the cleanup statement so both
            ' run in one round trip. Unlike the shrink, success here is not logged through the
            ' current user.
            cmd.CommandText = cmd.CommandText & "SET NOCOUNT ON " & _
            "DECLARE @LogicalFileName sysname,@MaxMinutes INT,@NewSize INT " & _
            "USE [" + txtDataBase.Text.Replace("]", "]]") + "] " & _
            "SELECT @LogicalFileName = '" + txtLogFile.Text.Replace("'", "''") + "',@MaxMinutes = 10,@NewSize = 1 " & _
            "DECLARE @OriginalSize int " & _
            "SELECT @OriginalSize = size " & _
            "FROM sysfiles " & _
            "WHERE name = @LogicalFileName " & _
            "SELECT 'Original Size of ' + db_name() + ' LOG is ' + " & _
            "CONVERT(VARCHAR(30),@OriginalSize) + ' 8K pages or ' + " & _
            "CONVERT(VARCHAR(30),(@OriginalSize*8/1024)) + 'MB' " & _
            "FROM sysfiles " & _
            "WHERE name = @LogicalFileName " & _
            "CREATE TABLE DummyTrans (DummyColumn char (8000) not null) " & _
            "DECLARE @Counter INT,@StartTime DATETIME,@TruncLog VARCHAR(255) " & _
            "SELECT @StartTime = GETDATE(), @TruncLog = 'BACKUP LOG ['+ db_name() + '] WITH TRUNCATE_ONLY' " & _
            "DBCC SHRINKFILE (@LogicalFileName, @NewSize) " & _
            "EXEC (@TruncLog) " & _
            "WHILE @MaxMinutes > DATEDIFF (mi, @StartTime, GETDATE()) " & _
            "AND @OriginalSize = (SELECT size FROM sysfiles WHERE name = @LogicalFileName) " & _
            "AND (@OriginalSize * 8 /1024) > @NewSize " & _
            "BEGIN " & _
            "SELECT @Counter = 0 " & _
            "WHILE ((@Counter < @OriginalSize / 16) AND (@Counter < 50000)) " & _
            "BEGIN " & _
            "INSERT DummyTrans VALUES ('Fill Log') " & _
            "DELETE DummyTrans " & _
            "SELECT @Counter = @Counter + 1 " & _
            "END " & _
            "EXEC (@TruncLog) " & _
            "END " & _
            "SELECT 'Final Size of ' + db_name() + ' LOG is ' +  " & _
            "CONVERT(VARCHAR(30),size) + ' 8K pages or ' + " & _
            "CONVERT(VARCHAR(30),(size*8/1024)) + 'MB' " & _
            "FROM sysfiles " & _
            "WHERE name = @LogicalFileName " & _
            "DROP TABLE DummyTrans " & _
            "PRINT '*** Perform a full database backup ***' " & _
            "SET NOCOUNT OFF"

            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
            MessageBox.Show("Done")
        Catch ex As Exception
            ' The message says a retry is unnecessary if the first stage already showed its
            ' completion message.
            MessageBox.Show("لاداعي ان تقوم بإعادة المحاولة اذا ظهرت لك رسالة الانتهاء بالمرحلة الاولى", "معلومة", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            cnPririnor.Close()
            ' Retry stays enabled after every attempt, so it can be repeated.
            btnRetry.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Unchecked enables the three name boxes and checked disables them. The handler runs only when
    ''' the check state changes, so the boxes stay disabled from load until the first change.
    ''' </summary>
    Private Sub ChkEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkEdit.CheckedChanged
        If ChkEdit.Checked = False Then
            txtDataBase.Enabled = True
            txtDataFile.Enabled = True
            txtLogFile.Enabled = True
        Else
            txtDataBase.Enabled = False
            txtDataFile.Enabled = False
            txtLogFile.Enabled = False
        End If
    End Sub
End Class
