''' <summary>
''' Exercises the users screen against the live database; most tests seed their own cmnUsers rows
''' through AddUser, with unique logins from NewLogin, and remove them by the end. Screen.Open signs
''' in as admin, so changes made through the screen are checked in Log_cmnUsers as done by admin,
''' read back by LastLog. Each dialog is answered by queueing an entry in Answers just before the
''' click that opens it, and message box texts are then checked in Messages.
''' </summary>
<TestFixture> Public Class UsersTests

    ''' <summary>Adds a user of its own (password = the login's stored form) and returns its id.</summary>
    Private Function AddUser(ByVal login As String, Optional ByVal level As Integer = 0, Optional ByVal word As Integer = 0) As Integer
        ' Writes the row straight to cmnUsers with Branch 1, an expiry date long past and the
        ' password stored as Encrypt(login), the form CreateUser expects for a new user. The id is
        ' then found by login, so the login must be unique.
        Dim cls As New Common.clsSecurity
        Query("INSERT INTO cmnUsers (fullNameAr, fullNameEn, userId, password, passwordExpiryDate, userLevel, wordNumber, Branch) " &
              "VALUES (@ar, @en, @u, @p, @d, @l, @w, 1)", "@ar", "م " & login, "@en", "N " & login, "@u", login,
              "@p", cls.Encrypt(login), "@d", #1/1/2000#, "@l", level, "@w", word)
        Return Scalar("SELECT id FROM cmnUsers WHERE userId = @u", "@u", login)
    End Function

    ''' <summary>
    ''' u plus the first 10 of the 32 hex digits of a new GUID gives an 11-character login unlikely
    ''' to clash with any other user.
    ''' </summary>
    Private Function NewLogin() As String
        Return "u" & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ''' <summary>
    ''' The newest log row for the record (highest ID first), formatted as action by user, for
    ''' example Update by admin; Rows(0) throws when the record has no log row.
    ''' </summary>
    Private Function LastLog(ByVal id As Integer) As String
        Dim dt As DataTable = Query("SELECT action, userId FROM Log_cmnUsers WHERE recordId = @id ORDER BY ID DESC", "@id", id)
        Return dt.Rows(0)("action") & " by " & dt.Rows(0)("userId")
    End Function

    <Test> Public Sub ReviewEditAndDeleteUsers()
        Dim first As Integer = AddUser(NewLogin()), second As Integer = AddUser(NewLogin())
        Dim frm As Form = Screen.Open("frmUsers")
        Dim login As TextBox = Control(Of TextBox)(frm, "txtUserId")
        Assert.AreEqual("admin", login.Text, "the first user is shown on open")
        Assert.IsFalse(login.Enabled)

        Tool(frm, "Last")
        Assert.AreEqual(Scalar("SELECT userId FROM cmnUsers WHERE id = @id", "@id", second), login.Text)
        Tool(frm, "Previous")
        Assert.AreEqual(Scalar("SELECT userId FROM cmnUsers WHERE id = @id", "@id", first), login.Text)
        Tool(frm, "Next")
        Tool(frm, "Previous")
        Assert.AreEqual(Scalar("SELECT userId FROM cmnUsers WHERE id = @id", "@id", first), login.Text)

        Control(Of TextBox)(frm, "txtUserNameAr").Text = "مراجع الحسابات"
        Control(Of TextBox)(frm, "txtUserNamEn").Text = "Accounts Reviewer"
        Tool(frm, "Save")
        Dim row As DataRow = Query("SELECT fullNameAr, fullNameEn FROM cmnUsers WHERE id = @id", "@id", first).Rows(0)
        Assert.AreEqual("مراجع الحسابات", row("fullNameAr"))
        Assert.AreEqual("Accounts Reviewer", row("fullNameEn"))
        Assert.AreEqual("Update by admin", LastLog(first))

        ' Queued before the click: Delete blocks in its modal confirmation until the timer
        ' dequeues Yes, and that confirmation's text is the one entry Messages then holds.
        Answers.Enqueue(DialogResult.Yes)
        Tool(frm, "Delete")
        Assert.AreEqual(0, Query("SELECT id FROM cmnUsers WHERE id = @id", "@id", first).Rows.Count)
        Assert.AreEqual("Delete by admin", LastLog(first))
        Assert.AreEqual(1, Messages.Count, "only the question before deleting")

        Tool(frm, "First")
        Assert.AreEqual("admin", login.Text)
        frm.Close()
        Query("DELETE FROM cmnUsers WHERE id = @id", "@id", second)
    End Sub

    <Test> Public Sub CreateUser()
        ' MAX + 1 is a word number no user holds yet, so the user added next is alone in it and
        ' decides what New proposes.
        Dim word As Integer = Scalar("SELECT MAX(wordNumber) FROM cmnUsers") + 1
        Dim before As Integer = AddUser(NewLogin(), 4, word)
        Dim frm As Form = Screen.Open("frmUsers")
        Dim login As TextBox = Control(Of TextBox)(frm, "txtUserId")

        Tool(frm, "New")
        ' With level 4 the highest in that word, New proposes the next level, 8, in the same word.
        Assert.AreEqual("8", Control(Of Label)(frm, "lblUserLevel").Text)
        Assert.AreEqual(CStr(word), Control(Of Label)(frm, "lblWordNumber").Text)
        Assert.IsTrue(login.Enabled)
        Dim name As String = NewLogin()
        Control(Of TextBox)(frm, "txtUserNameAr").Text = "محاسب"
        Control(Of TextBox)(frm, "txtUserNamEn").Text = "Accountant"
        login.Text = name
        Control(Of ComboBox)(frm, "cmbBranch").SelectedValue = 1
        Tool(frm, "Save")

        Dim row As DataRow = Query("SELECT * FROM cmnUsers WHERE userId = @u", "@u", name).Rows(0)
        Assert.AreEqual(Screen.User.Encrypt(name), row("password"), "the first password is the login's stored form")
        Assert.AreEqual(8, row("userLevel"))
        Assert.AreEqual(word, row("wordNumber"))
        Assert.AreEqual(1, row("Branch"))
        Assert.AreEqual("Accountant", row("fullNameEn"))
        Assert.AreEqual("Insert by admin", LastLog(row("id")))
        Assert.AreEqual(name, login.Text)
        Assert.IsFalse(login.Enabled, "the login is locked once saved")
        Assert.IsEmpty(Messages)
        frm.Close()
        Query("DELETE FROM cmnUsers WHERE id IN (@a, @b)", "@a", before, "@b", row("id"))
    End Sub

    <Test> Public Sub NewUserLevelStartsNextWordAfterLastLevel()
        Dim word As Integer = Scalar("SELECT MAX(wordNumber) FROM cmnUsers") + 1
        ' 1073741824 is 2 to the 30th; with that level taken, New starts again at level 1 in word
        ' + 1.
        Dim last As Integer = AddUser(NewLogin(), 1073741824, word)
        Dim frm As Form = Screen.Open("frmUsers")
        Tool(frm, "New")
        Assert.AreEqual("1", Control(Of Label)(frm, "lblUserLevel").Text)
        Assert.AreEqual(CStr(word + 1), Control(Of Label)(frm, "lblWordNumber").Text)
        frm.Close()
        Query("DELETE FROM cmnUsers WHERE id = @id", "@id", last)
    End Sub

    <Test> Public Sub ResetPassword()
        Dim name As String = NewLogin()
        Dim id As Integer = AddUser(name)
        Dim frm As Form = Screen.Open("frmUsers")
        Tool(frm, "Last")
        Assert.AreEqual(name, Control(Of TextBox)(frm, "txtUserId").Text)
        Dim reset As Button = Control(Of Button)(frm, "btnResetPassword")
        Dim stored As Func(Of String) = Function() Scalar("SELECT password FROM cmnUsers WHERE id = @id", "@id", id)
        Dim history As Func(Of Integer) = Function() Query("SELECT * FROM cmnPasswords WHERE userId = @id", "@id", id).Rows.Count

        ' Too short, letters only, Cancel and an empty answer change nothing.
        For Each answer As String In {"ab1", "abcdefgh", Nothing, ""}
            ' Each answer is queued just before its click: the input box takes it, and a message
            ' box that follows finds the queue empty and is answered OK, whereas queueing all four
            ' at once would let that message box consume the next answer. Nothing cancels the
            ' input box; an empty string is typed and confirmed with OK.
            Answers.Enqueue(answer)
            reset.PerformClick()
        Next
        ' Only the first two answers produce messages, one each in this order; Cancel and the
        ' empty answer leave both password and history as they were.
        CollectionAssert.AreEqual({"يجب ألا يقل طول كلمة المرور عن 6 أحرف", "يجب أن تحتوي كلمة المرور على حروف وأرقام"}, Messages)
        Assert.AreEqual(Screen.User.Encrypt(name), stored())
        Assert.AreEqual(0, history())

        ' An accepted password replaces the stored one, sets the expiry date to today and adds its
        ' row to cmnPasswords.
        Answers.Enqueue("Secret12")
        reset.PerformClick()
        Assert.AreEqual(Screen.User.Encrypt("Secret12"), stored())
        Assert.AreEqual(Date.Today, Scalar("SELECT passwordExpiryDate FROM cmnUsers WHERE id = @id", "@id", id))
        Assert.AreEqual(Screen.User.Encrypt("Secret12"), Scalar("SELECT password FROM cmnPasswords WHERE userId = @id", "@id", id))

        ' An earlier password, no longer the current one, is refused.
        Answers.Enqueue("Other345")
        reset.PerformClick()
        Answers.Enqueue("Secret12")
        reset.PerformClick()
        Assert.AreEqual("كلمة المرور هذه استخدمت من قبل، الرجاء اختيار كلمة مرور جديدة", Messages.Last())
        Assert.AreEqual(3, Messages.Count)
        Assert.AreEqual(Screen.User.Encrypt("Other345"), stored())
        Assert.AreEqual(2, history())
        frm.Close()
        Query("DELETE FROM cmnPasswords WHERE userId = @id", "@id", id)
        Query("DELETE FROM cmnUsers WHERE id = @id", "@id", id)
    End Sub

    <Test> Public Sub SeeWhoIsLoggedIn()
        Dim active As String = NewLogin(), gone As String = NewLogin()
        Dim ids As Integer() = {AddUser(active), AddUser(gone)}
        Query("INSERT INTO cmnActiveUsers (UserID, LoginDate, Active) VALUES (@id, @d, 1)", "@id", ids(0), "@d", Now)
        Query("INSERT INTO cmnActiveUsers (UserID, LoginDate, Active) VALUES (@id, @d, 0)", "@id", ids(1), "@d", Now)
        Dim frm As Form = Screen.Open("frmUsers")
        Dim button As Button = Control(Of Button)(frm, "btnActive")
        Assert.IsTrue(button.Visible, "setting 5/340 is on")

        ' The rows the dialog's grid shows, read while it is open.
        Dim shown As New List(Of String)
        Dim readOnlyGrid As Boolean
        ' The Action runs on a timer tick while the dialog is modal, so it reads the grid before
        ' setting Cancel to close it; shown and readOnlyGrid are checked after PerformClick
        ' returns.
        Answers.Enqueue(New Action(Of Form)(Sub(dialog)
                                                Dim grid As DataGridView = dialog.Controls.OfType(Of DataGridView)().First()
                                                readOnlyGrid = grid.ReadOnly
                                                For Each r As DataGridViewRow In grid.Rows
                                                    shown.Add(r.Cells("Name").Value & "|" & r.Cells("userId").Value & "|" & r.Cells("Status").Value)
                                                Next
                                                dialog.DialogResult = DialogResult.Cancel
                                            End Sub))
        button.PerformClick()

        ' Contains rather than an exact list, since other users may be listed too; Active 1 shows
        ' as Active, 0 as Logged Out, and Name is the Arabic full name AddUser wrote.
        Assert.Contains("م " & active & "|" & active & "|Active", shown)
        Assert.Contains("م " & gone & "|" & gone & "|Logged Out", shown)
        Assert.IsTrue(readOnlyGrid)
        Assert.IsEmpty(Messages)
        frm.Close()
        Query("DELETE FROM cmnActiveUsers WHERE UserID IN (@a, @b)", "@a", ids(0), "@b", ids(1))
        Query("DELETE FROM cmnUsers WHERE id IN (@a, @b)", "@a", ids(0), "@b", ids(1))
    End Sub

    ''' <summary>In English the texts come from the translations (clsLanguage.Convert); in Arabic the designer's stay.</summary>
    <Test> Public Sub TextsFollowTheLanguage()
        ' The language reaches Launcher.Program.Start through Screen.Open, and each Open clears
        ' Messages, so the final IsEmpty covers only the Arabic screen.
        Dim frm As Form = Screen.Open("frmUsers", "en")
        Assert.AreEqual("Users", frm.Text)
        Assert.AreEqual(RightToLeft.No, frm.RightToLeft)
        Assert.AreEqual("User Name", Control(Of Label)(frm, "lblBankCode").Text)
        Assert.AreEqual("Full Name (Ar)", Control(Of Label)(frm, "lblBankNameAr").Text)
        Assert.AreEqual(RightToLeft.No, Control(Of Label)(frm, "lblBankNameAr").RightToLeft)
        Assert.AreEqual("Branch", Control(Of Label)(frm, "lblBranch").Text)
        Assert.AreEqual("Users Status", Control(Of Button)(frm, "btnActive").Text)
        Assert.AreEqual("Reset Password", Control(Of Button)(frm, "btnResetPassword").Text)
        frm.Close()

        frm = Screen.Open("frmUsers", "ar")
        Assert.AreEqual("البنوك", frm.Text)
        Assert.AreEqual("اسم المستخدم", Control(Of Label)(frm, "lblBankCode").Text)
        Assert.AreEqual(RightToLeft.Yes, Control(Of Label)(frm, "lblBankNameAr").RightToLeft)
        Assert.AreEqual("تغيير كلمة المرور", Control(Of Button)(frm, "btnResetPassword").Text)
        Assert.IsEmpty(Messages)
        frm.Close()
    End Sub

End Class
