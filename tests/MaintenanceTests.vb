Imports System.IO
Imports System.Reflection

''' <summary>
''' Tests that check logging take the last audit id first and count only later rows, and tests that
''' change files or rows undo them in Finally blocks.
''' </summary>
<TestFixture> Public Class MaintenanceTests

    ''' <summary>
    ''' The exact texts of the shrink screen's refusal and retry boxes, compared whole with
    ''' Messages.
    ''' </summary>
    Private Const InUse As String = "البيانات في حالة استخدام او ان الجهاز لا يستطيع الوصول للجهاز الموجود عليه البيانات الرجاء،الضغط على إعادة المحاولة"
    Private Const NoNeedToRetry As String = "لاداعي ان تقوم بإعادة المحاولة اذا ظهرت لك رسالة الانتهاء بالمرحلة الاولى"

    <Test> Public Sub ShrinkDatabaseLogAsSa()
        Dim frm As Form = Screen.Open("frmMaintenance", "en")
        ' The English maintenance screen opens with txtDB showing the Security database.
        Assert.AreEqual("Security", Control(Of TextBox)(frm, "txtDB").Text)
        Control(Of Button)(frm, "btnShrink").PerformClick()
        Pump()
        ' CollectionAssert.AreEqual: this must be the only message so far.
        CollectionAssert.AreEqual({"Shrink Database is complete"}, Messages)
        frm.Close()
    End Sub

    <Test> Public Sub ShrinkDataThenRetry()
        ' The highest audit id before the run; Actions counts rows after it.
        Dim lastId As Integer = LastAction()
        Dim frm As Form = Screen.Open("frmShrink")
        Assert.AreEqual("Security_Log", Control(Of TextBox)(frm, "txtLogFile").Text)
        Control(Of Button)(frm, "btnShrink").PerformClick()
        Pump()
        CollectionAssert.AreEqual({"Done"}, Messages)
        ' One "Shrink Data" audit row by userId 1 for the one run.
        Assert.AreEqual(1, Actions("Shrink Data", lastId))
        ' After a successful run Shrink is disabled, which leaves Retry as the way to run again.
        Assert.IsFalse(Control(Of Button)(frm, "btnShrink").Enabled)

        ' The first run dropped its work table; a retry after it shrinks again all the same.
        Control(Of Button)(frm, "btnRetry").PerformClick()
        Pump()
        CollectionAssert.AreEqual({"Done", "Done"}, Messages)
        frm.Close()
    End Sub

    <Test> Public Sub ShrinkRefusals()
        ' frmShrink with an edited, unknown database name: the "data in use ... Retry" box, nothing logged.
        Dim lastId As Integer = LastAction()
        Dim frm As Form = Screen.Open("frmShrink")
        ' Unticking ChkEdit is what makes txtDataBase editable.
        Control(Of CheckBox)(frm, "ChkEdit").Checked = False
        Assert.IsTrue(Control(Of TextBox)(frm, "txtDataBase").Enabled)
        Control(Of TextBox)(frm, "txtDataBase").Text = "NoSuchDatabase"
        Control(Of Button)(frm, "btnShrink").PerformClick()
        Pump()
        CollectionAssert.AreEqual({InUse}, Messages)
        ' After the failure Retry is enabled.
        Assert.IsTrue(Control(Of Button)(frm, "btnRetry").Enabled)
        Control(Of Button)(frm, "btnRetry").PerformClick()
        Pump()
        ' The retry on the unknown name adds the hint not to retry, not a second InUse box.
        CollectionAssert.AreEqual({InUse, NoNeedToRetry}, Messages)
        ' Neither failed attempt leaves an audit row.
        Assert.AreEqual(0, Actions("Shrink Data", lastId))
        frm.Close()

        ' frmMaintenance without the database settings (group 8): "Check Settings" and no Shrink.
        Dim settings As DataTable = Query("SELECT Market, [Group], Item, [Value] FROM cmnSettings WHERE [Group] = 8")
        Query("DELETE FROM cmnSettings WHERE [Group] = 8")
        Try
            frm = Screen.Open("frmMaintenance", "en")
            ' Without them the screen shows only "Check Settings".
            CollectionAssert.AreEqual({"Check Settings"}, Messages)
            Assert.IsFalse(Control(Of Button)(frm, "btnShrink").Enabled)
            frm.Close()
        Finally
            For Each row As DataRow In settings.Rows
                ' Each saved row goes back as it was, column by column.
                Query("INSERT INTO cmnSettings (Market, [Group], Item, [Value]) VALUES (@m, @g, @i, @v)", "@m", row(0), "@g", row(1), "@i", row(2), "@v", row(3))
            Next
        End Try
    End Sub

    <Test> Public Sub BackUpDatabase()
        ' A unique backup file name in the temp folder.
        Dim file As String = Path.Combine(Path.GetTempPath(), "Security_" & Guid.NewGuid().ToString("N") & ".bak")
        Dim lastId As Integer = LastAction()
        ' "111" plus the time of day to the millisecond; the Finally block deletes the account by
        ' this number.
        Dim account As String = "111" & Now.ToString("HHmmssfff")
        Dim frm As Form = Screen.Open("frmSupport")
        Try
            ' Another program's AddAccount on the same screen first leaves the connection as it found it.
            CType(frm, SecurityLibrary.frmSupport).AddAccount(account, "صندوق", "صندوق", "Cash", "Cash", Scalar("SELECT Account FROM accAccounts WHERE AccountNumber = '111'"), 4, 1, 1, 1)
            ' Browse answers the SaveFileDialog with this path, which the text box then shows.
            Browse(frm, "btnBrows2", "SaveFileDialog", file)
            Assert.AreEqual(file, Control(Of TextBox)(frm, "txtbathSave").Text)
            Control(Of Button)(frm, "btnBackUp").PerformClick()
            Pump()
            CollectionAssert.AreEqual({"Back Up Complete"}, Messages)
            ' The file exists only if the server wrote the backup.
            Assert.IsTrue(IO.File.Exists(file))
            Assert.AreEqual(1, Actions("Backup DataBase", lastId))
        Finally
            ' The screen is closed first, then the file and account removed, even when an assert
            ' fails.
            frm.Close()
            IO.File.Delete(file)
            Query("DELETE FROM accAccounts WHERE AccountNumber = @n", "@n", account)
        End Try
    End Sub

    <Test> Public Sub RestoreDatabase()
        Dim file As String = Path.Combine(Path.GetTempPath(), "Security_" & Guid.NewGuid().ToString("N") & ".bak")
        ' The backup is taken before the marker group exists, so restoring it must remove the
        ' group.
        Query("BACKUP DATABASE Security TO DISK = @p", "@p", file)
        Dim lastId As Integer = LastAction()
        Dim name As String = "Restore " & Guid.NewGuid().ToString("N")
        Query("INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn) VALUES (@n, @n)", "@n", name)
        Dim frm As Form = Screen.Open("frmSupport")
        Try
            Browse(frm, "btnBrows", "OpenFileDialog", file)
            Control(Of Button)(frm, "btnRestor").PerformClick()
            Pump()
            CollectionAssert.AreEqual({"Restore Complete"}, Messages)
            ' No row for the marker name shows the restored data replaced the current data.
            Assert.AreEqual(0, Query("SELECT id FROM cmnUserGroups WHERE GroupNameEn = @n", "@n", name).Rows.Count)
            Assert.AreEqual(1, Actions("Restore DataBase", lastId))
        Finally
            frm.Close()
            ' Removes the marker group in case the restore did not happen.
            Query("DELETE FROM cmnUserGroups WHERE GroupNameEn = @n", "@n", name)
            IO.File.Delete(file)
        End Try
    End Sub

    <Test> Public Sub BackUpAndRestoreFailures()
        Dim lastId As Integer = LastAction()
        Dim name As String = "Kept " & Guid.NewGuid().ToString("N")
        Query("INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn) VALUES (@n, @n)", "@n", name)
        Dim frm As Form = Screen.Open("frmSupport")
        Try
            ' Back Up Data before any Browse: the server's error, no backup, nothing logged.
            Control(Of Button)(frm, "btnBackUp").PerformClick()
            Pump()
            Assert.AreEqual(1, Messages.Count)
            ' The one message is the server's, naming the @Path parameter.
            StringAssert.Contains("@Path", Messages(0))
            Assert.AreEqual(0, Actions("Backup DataBase", lastId))

            ' Restore from a file that is gone by the time Restore Data is pressed: an error, the data stays.
            Dim file As String = Path.Combine(Path.GetTempPath(), "Security_" & Guid.NewGuid().ToString("N") & ".bak")
            ' An empty file is created so the OpenFileDialog, which by default accepts only
            ' existing files, takes the path; it is deleted right after.
            IO.File.WriteAllText(file, "")
            Browse(frm, "btnBrows", "OpenFileDialog", file)
            IO.File.Delete(file)
            ' Clears the backup error so the count below is the restore's alone.
            Messages.Clear()
            Control(Of Button)(frm, "btnRestor").PerformClick()
            Pump()
            Assert.AreEqual(1, Messages.Count)
            Assert.AreNotEqual("Restore Complete", Messages(0))
            ' The marker group is still there: the data was not replaced.
            Assert.AreEqual(1, Query("SELECT id FROM cmnUserGroups WHERE GroupNameEn = @n", "@n", name).Rows.Count)
            Assert.AreEqual(0, Actions("Restore DataBase", lastId))
        Finally
            frm.Close()
            Query("DELETE FROM cmnUserGroups WHERE GroupNameEn = @n", "@n", name)
        End Try
    End Sub

    Private Function LastAction() As Integer
        ' ISNULL gives 0 when the table is empty, so a first run still gets a number.
        Return CInt(Scalar("SELECT ISNULL(MAX(ID), 0) FROM cmnUserActions"))
    End Function

    ''' <summary>How many audit rows of that action the administrator got after the row lastId.</summary>
    Private Function Actions(ByVal actionType As String, ByVal lastId As Integer) As Integer
        Return CInt(Scalar("SELECT COUNT(*) FROM cmnUserActions WHERE actionType = @a AND ID > @id AND userId = 1", "@a", actionType, "@id", lastId))
    End Function

    ''' <summary>
    ''' Clicks a Browse button and answers the file dialog it shows as a user would: the path typed into
    ''' the dialog's file name box, then its Save/Open button, as soon as the dialog is on screen.
    ''' </summary>
    Private Sub Browse(ByVal frm As Form, ByVal button As String, ByVal dialogName As String, ByVal file As String)
        Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' The dialog is read from the form's non-public instance property named dialogName,
        ' SaveFileDialog or OpenFileDialog.
        Dim dialog As FileDialog = CType(frm.GetType().GetProperty(dialogName, Hidden).GetValue(frm, Nothing), FileDialog)
        ' The non-public field "form" of CommonDialog is taken as the window the dialog shows; its
        ' VisibleChanged tells when it is up.
        Dim box As Form = CType(GetType(CommonDialog).GetField("form", Hidden).GetValue(dialog), Form)
        ' Declared before the lambda so the lambda can name itself to unhook.
        Dim answer As EventHandler = Nothing
        answer = Sub(sender As Object, e As EventArgs)
                     ' VisibleChanged also fires on hiding, so only the shown state answers.
                     If Not box.Visible Then Return
                     ' Unhooked at once, so the hide after the click or a later showing gets no
                     ' answer.
                     RemoveHandler box.VisibleChanged, answer
                     CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = file
                     ' Clicking the dialog's own Save/Open button accepts the typed path as a user
                     ' would.
                     CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
                 End Sub
        AddHandler box.VisibleChanged, answer
        Control(Of Button)(frm, button).PerformClick()
        Pump()
        ' Unhooks again in case the dialog never showed and the handler never ran.
        RemoveHandler box.VisibleChanged, answer
    End Sub

End Class
