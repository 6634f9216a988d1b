' A Windows form that runs maintenance as sa against the local SQL Server: it changes the sa
' password, backs a database up to disk dump devices, and shrinks its log. On load, settings read
' through clsCommon over cnPririnor fill the database, data-file and log-file boxes.
' ShrinkBackupMe reads those boxes, rebuilds con's connection string with the settings password,
' and picks its branch by ActionType. The backup and shrink handlers only call it inside a catch
' that shows the error text. The password handlers open con with the string that
' btnConnect_SetConnectionString builds from txtConnect.
Option Explicit On
Imports System.Windows.Forms

Public Class frmMaintenance

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property
    ''' <summary>
    ''' Selects ShrinkBackupMe's branch: BacckUp asks for a folder and runs the device and backup
    ''' batch, while Shrink drops DummyTrans through cnPririnor and then runs the log-shrink script.
    ''' </summary>
    Public Enum ActionType
        BacckUp
        Shrink
    End Enum
    Dim CommonUser As Common.clsSecurity
    Private clsCom As New Common.clsCommon
    Private Sub btnConnect_SetConnectionString(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click

        ' The typed text is treated as the current sa password, so the sp_password call in
        ' btnConnect_Click logs in with the same old value it passes as @old.
        con.ConnectionString = "data source=.;initial catalog=master;user id=sa; password=" & txtConnect.Text


    End Sub

    ''' <summary>
    ''' Changes the sa password from the typed value to the one in settings.
    ''' btnConnect_SetConnectionString also handles this click and sets the connection string used
    ''' here.
    ''' </summary>
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Try
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = con
            cmd.CommandType = CommandType.StoredProcedure
            ' sp_password takes the old password, the new one and the login, each added here as a
            ' named string parameter and filled in below.
            cmd.Parameters.Add("@old", GetType(String))
            cmd.Parameters.Add("@new", GetType(String))
            cmd.Parameters.Add("@loginame", GetType(String))
            cmd.Parameters("@old").value = txtConnect.Text
            cmd.Parameters("@new").value = Common.clsCommon.SystemSettings.DataSourcePassword
            cmd.Parameters("@loginame").value = "sa"
            cmd.CommandText = "sp_password"
            con.Open()
            cmd.ExecuteNonQuery()
            MessageBox.Show("Your Password Has been change")
            con.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' con is closed in Finally as well, so it is released when ExecuteNonQuery throws; a
            ' second Close on a closed SqlConnection does nothing.
            con.Close()
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()
    End Sub

    Private Sub btnBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackup.Click
        Try
            ShrinkBackupMe(ActionType.BacckUp)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShrinkBackupMe(ActionType.BacckUp)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            con.Close()
        End Try
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Repeats btnConnect_Click step for step but relies on whatever connection string con already
    ''' holds.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = con
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.Add("@old", GetType(String))
            cmd.Parameters.Add("@new", GetType(String))
            cmd.Parameters.Add("@loginame", GetType(String))
            cmd.Parameters("@old").value = txtConnect.Text
            cmd.Parameters("@new").value = Common.clsCommon.SystemSettings.DataSourcePassword
            cmd.Parameters("@loginame").value = "sa"
            cmd.CommandText = "sp_password"
            con.Open()
            cmd.ExecuteNonQuery()
            MessageBox.Show("Your Password Has been change")
            con.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            con.Close()
        End Try

    End Sub

    Private Sub ShrinkBackupMe(ByVal type As ActionType)
        Try

            ' Or evaluates all three tests, and any one empty box stops here before con's
            ' connection string is replaced.
            If txtDataFile.Text = "" Or txtDB.Text = "" Or txtLogFile.Text = "" Then
                MessageBox.Show("Please File All The Required Fields")
                Exit Sub
            End If
            Dim dbName As String = txtDB.Text
            Dim Path As String
            ' Uses the password from settings rather than txtConnect, so backup and shrink still
            ' log in after a change made by btnConnect_Click.
            con.ConnectionString = "data source=.;initial catalog=master;user id=sa; password=" & Common.clsCommon.SystemSettings.DataSourcePassword
            If type = ActionType.BacckUp Then

                ' Cancelling returns before con is opened; the Finally block still closes both
                ' connections, which is harmless.
                If FoldBrow.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                Path = FoldBrow.SelectedPath

            End If
            ' Names placed in [ ] have ] doubled and values placed in ' ' have ' doubled, so a
            ' database named a]b becomes [a]]b] and a file named O'Brien becomes 'O''Brien'.
            Dim quotedDB As String = "[" & Replace(dbName, "]", "]]") & "]"
            Dim dataFile As String = Replace(txtDataFile.Text, "'", "''")
            Dim logFile As String = Replace(txtLogFile.Text, "'", "''")
            Dim dataDevice As String = "[" & Replace(txtDataFile.Text, "]", "]]") & "]"
            Dim dataPath As String = Replace(Path, "'", "''")
            Dim cmd As New SqlClient.SqlCommand
            cmd.Connection = con
            ' The batch switches to the database, drops both dump devices named after the file
            ' boxes, re-adds them as disk devices at folder\name, backs the database up to the
            ' data device only, and then truncates the log. It runs only for BacckUp, which is the
            ' only path that sets Path.
            cmd.CommandText = "USE " & quotedDB & " EXEC sp_dropdevice '" + dataFile + "' EXEC sp_dropdevice '" & _
                logFile + "' EXEC sp_addumpdevice 'disk', '" & dataFile & "','" & dataPath & "\" & _
                dataFile & "'   EXEC sp_addumpdevice 'disk', " & "'" & logFile & "','" & dataPath & "\" & _
                logFile & "' BACKUP DATABASE " & quotedDB & " TO " & dataDevice & _
                " BACKUP LOG " & quotedDB & " WITH TRUNCATE_ONLY "


            con.Open()
            If type = ActionType.BacckUp Then
                cmd.ExecuteNonQuery()
                MessageBox.Show("Back Up Database Is Complete")


            End If
            If type = ActionType.Shrink Then
                ' Errors from the drop, such as the table not existing, are swallowed so they do
                ' not stop the shrink; con is restored as the command's connection afterwards.
                cmd.CommandText = "Drop Table DummyTrans"
                cmd.Connection = cnPririnor
                cnPririnor.Open()
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception

                End Try
                cnPririnor.Close()
                cmd.Connection = con


            End If
            ' The script records the log's size in 8K pages, creates DummyTrans, shrinks toward
            ' @NewSize of 1 MB and truncates the log. Then, while under 10 minutes have passed,
            ' the size is unchanged and still above 1 MB, it cycles the log with insert/delete
            ' pairs and truncates again.
            cmd.CommandText = "SET NOCOUNT ON DECLARE @LogicalFileName sysname," & _
                "@MaxMinutes INT, " + "@NewSize INT USE " & quotedDB & " " & _
                "SELECT @LogicalFileName = '" & logFile & "',@MaxMinutes = 10,"

            cmd.CommandText += "@NewSize = 1 DECLARE @OriginalSize int SELECT @OriginalSize = size FROM sysfiles "
            cmd.CommandText += "WHERE name = @LogicalFileName SELECT 'Original Size of ' + db_name() + ' LOG is ' "
            cmd.CommandText += "+ CONVERT(VARCHAR(30),@OriginalSize) + ' 8K pages or ' + CONVERT(VARCHAR(30),(@OriginalSize*8/1024)) "
            cmd.CommandText += "+ 'MB' FROM sysfiles WHERE name = @LogicalFileName CREATE TABLE DummyTrans (DummyColumn char (8000) not null) "
            cmd.CommandText += "DECLARE @Counter INT,@StartTime DATETIME,@TruncLog VARCHAR(255) SELECT @StartTime = GETDATE(), "
            cmd.CommandText += "@TruncLog = 'BACKUP LOG ['+ db_name() + '] WITH TRUNCATE_ONLY' DBCC SHRINKFILE "
            cmd.CommandText += "(@LogicalFileName, @NewSize) EXEC (@TruncLog) WHILE @MaxMinutes > DATEDIFF "
            cmd.CommandText += "(mi, @StartTime, GETDATE()) AND @OriginalSize = (SELECT size FROM sysfiles "
            cmd.CommandText += "WHERE name = @LogicalFileName) AND (@OriginalSize * 8 /1024) > @NewSize "
            ' Each pass runs the smaller of pages/16 and 50000 pairs; for a 16000-page log,
            ' 16000*8/1024 = 125 MB is above 1, so a pass makes 1000 pairs.
            cmd.CommandText += "BEGIN SELECT @Counter = 0 WHILE ((@Counter < @OriginalSize / 16) AND "
            cmd.CommandText += "(@Counter < 50000)) BEGIN INSERT DummyTrans VALUES ('Fill Log') DELETE DummyTrans "
            cmd.CommandText += "SELECT @Counter = @Counter + 1 END EXEC (@TruncLog) END SELECT 'Final Size of ' + "
            cmd.CommandText += "db_name() + ' LOG is ' +  CONVERT(VARCHAR(30),size) + ' 8K pages or ' + "
            cmd.CommandText += "CONVERT(VARCHAR(30),(size*8/1024)) + 'MB' FROM sysfiles "
            cmd.CommandText += "WHERE name = @LogicalFileName DROP TABLE DummyTrans PRINT '*** Perform a full database backup ***' SET NOCOUNT OFF"

            If type = ActionType.Shrink Then
                ' The script may run up to its 10 minutes, longer than a command's default 30 seconds.
                cmd.CommandTimeout = 0
                ' ExecuteNonQuery discards the script's size SELECTs and PRINT, so the only
                ' feedback is the message box.
                cmd.ExecuteNonQuery()
                MessageBox.Show("Shrink Database is complete")
            End If

            con.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            con.Close()
            ' cnPririnor is closed here too, because the shrink path can fail while it is open.
            cnPririnor.Close()
        End Try
    End Sub

    Private Sub btnShrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShrink.Click
        Try
            ShrinkBackupMe(ActionType.Shrink)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub mnuShrink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShrinkBackupMe(ActionType.Shrink)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub frmMaintenance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Completes the connection string set in the designer with the settings password
            ' before cnPririnor is used for the settings read and for dropping DummyTrans.
            cnPririnor.ConnectionString += ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword

            clsCom.Connection = cnPririnor
            Dim dt As New DataTable
            dt = clsCom.GetSettings(8, Common.clsCommon.SystemSettings.DefaultMarketID, 0, Nothing, False, True)
            ' On no rows only Shrink is disabled; Backup stays enabled, but ShrinkBackupMe's
            ' empty-field check still stops it.
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Check Settings")
                btnShrink.Enabled = False
                Return
            End If
            ' Rows are read by position: 0 is the database, 1 the data file and 2 the log file. A
            ' table with one or two rows makes the indexing throw, and the Catch shows that as a
            ' message.
            txtDB.Text = dt.Rows(0)("Value")
            txtDataFile.Text = dt.Rows(1)("Value")
            txtLogFile.Text = dt.Rows(2)("Value")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub
End Class
