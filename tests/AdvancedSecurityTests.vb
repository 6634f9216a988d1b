Imports System.Reflection

<TestFixture> Public Class AdvancedSecurityTests

    ' The user the rules of a test are made for, and the screen it opened; both go in TearDown.
    Private userNo As Integer
    Private frm As Form
    ' An account a test adds, removed in TearDown.
    Private accountNo As String

    <SetUp> Public Sub NewUser()
        Dim login As String = "as" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Query("INSERT INTO cmnUsers (fullNameAr, fullNameEn, userId, userLevel, wordNumber, Branch) VALUES (@n, @n, @n, 1, 1, 1)", "@n", login)
        userNo = Scalar("SELECT id FROM cmnUsers WHERE userId = @n", "@n", login)
    End Sub

    <TearDown> Public Sub RemoveUser()
        If frm IsNot Nothing Then frm.Close()
        frm = Nothing
        Query("DELETE FROM cmnAdvancedSecurity WHERE [User] = @u", "@u", userNo)
        Query("DELETE FROM cmnUsers WHERE id = @u", "@u", userNo)
        If accountNo IsNot Nothing Then Query("DELETE FROM accAccounts WHERE AccountNumber = @n", "@n", accountNo)
        accountNo = Nothing
    End Sub

    <Test> Public Sub LimitUserToNode()
        NewRule("frmAdvancedSecurity", 1)
        TypeAndLeave("txtNode", "112")
        Assert.AreEqual("العملاء", Control(Of Label)(frm, "lblAccountName").Text)
        Tool(frm, "Save")
        Assert.IsEmpty(Messages)
        Assert.AreEqual({"1/6"}, Rules())
    End Sub

    ''' <summary>H1/H2: only a node one level above the posting accounts is accepted; without one, Save is cancelled.</summary>
    <Test> Public Sub NodeMustBeAboveThePostingAccounts()
        NewRule("frmAdvancedSecurity", 1)
        ' A posting account, a level-1 node and a number that is no account are refused after a
        ' good node, and the name goes.
        For Each number As String In {"1121", "1", "9999"}
            TypeAndLeave("txtNode", "112")
            TypeAndLeave("txtNode", number)
            Assert.AreEqual("", Control(Of Label)(frm, "lblAccountName").Text, number)
        Next
        Assert.AreEqual({"Invalid Account", "Invalid Account", "Invalid Account"}, Messages)
        Tool(frm, "Save")
        Assert.AreEqual("ادخل رقم الحساب الرئيس", ErrorText("er", "txtNode"))
        Assert.IsEmpty(Rules())
    End Sub

    <Test> Public Sub LimitUserToPortfolio()
        NewRule("frmAdvancedSecurityPA", 2)
        TypeAndLeave("txtPortfolio", "1002")
        Assert.AreEqual("محفظة سارة محمد", Control(Of Label)(frm, "lblPortfolioName").Text)
        Tool(frm, "Save")
        Assert.IsEmpty(Messages)
        Assert.AreEqual({"2/1002"}, Rules())
    End Sub

    ''' <summary>H3: letters in the portfolio box clear the name, and Save is cancelled.</summary>
    <Test> Public Sub PortfolioMustBeANumber()
        NewRule("frmAdvancedSecurityPA", 4)
        TypeAndLeave("txtPortfolio", "1001")
        Assert.AreEqual("محفظة أحمد علي", Control(Of Label)(frm, "lblPortfolioName").Text)
        TypeAndLeave("txtPortfolio", "abc")
        Assert.AreEqual("", Control(Of Label)(frm, "lblPortfolioName").Text)
        Tool(frm, "Save")
        Assert.AreEqual("ادخل رقم المحفظة", ErrorText("errProv", "txtPortfolio"))
        Assert.IsEmpty(Rules())
        Assert.IsEmpty(Messages)
    End Sub

    <Test> Public Sub LimitUserToPostingAccount()
        NewRule("frmAdvancedSecurityST", 5)
        TypeAndLeave("txtAccount", "1111")
        Assert.AreEqual("الصندوق الرئيسي", Control(Of Label)(frm, "lblAccountName").Text)
        Tool(frm, "Save")
        Assert.IsEmpty(Messages)
        Assert.AreEqual({"5/" & Scalar("SELECT Account FROM accAccounts WHERE AccountNumber = '1111'")}, Rules())
    End Sub

    ''' <summary>H4-H6: a node, a customer's account or no account is refused, and Save is cancelled.</summary>
    <Test> Public Sub AccountMustBeAPostingAccountOfNoCustomer()
        NewRule("frmAdvancedSecurityST", 5)
        ' Each is typed after a good account, whose name must go.
        For Each number As String In {"111", "1121", "9999"}
            TypeAndLeave("txtAccount", "1112")
            TypeAndLeave("txtAccount", number)
            Assert.AreEqual("", Control(Of Label)(frm, "lblAccountName").Text, number)
        Next
        Assert.AreEqual({"Invalid Account", "Customer Account", "Invalid Account"}, Messages)
        Tool(frm, "Save")
        Assert.AreEqual("ادخل رقم الحساب", ErrorText("errProv", "txtAccount"))
        Assert.IsEmpty(Rules())
    End Sub

    <Test> Public Sub LimitUserToPortfolioType()
        NewRule("frmAdvancedSecurityPTyp", 3)
        Control(Of ComboBox)(frm, "cmbValue").SelectedValue = 2
        Tool(frm, "Save")
        Assert.IsEmpty(Messages)
        Assert.AreEqual({"3/2"}, Rules())
    End Sub

    ''' <summary>Browse lists the rules; the one picked is shown.</summary>
    <Test> Public Sub BrowseShowsThePickedRule()
        Query("INSERT INTO cmnAdvancedSecurity ([User], Type, [Value]) VALUES (@u, 3, 1)", "@u", userNo)
        Query("INSERT INTO cmnAdvancedSecurity ([User], Type, [Value]) VALUES (@u, 3, 3)", "@u", userNo)
        Dim id As Integer = Scalar("SELECT ID FROM cmnAdvancedSecurity WHERE [User] = @u AND [Value] = 3", "@u", userNo)
        frm = Screen.Open("frmAdvancedSecurityPTyp")
        PickInBrowser(id)
        Assert.AreEqual(userNo, Control(Of ComboBox)(frm, "cmbUsers").SelectedValue)
        Assert.AreEqual(3, Control(Of ComboBox)(frm, "cmbValue").SelectedValue)
        Assert.IsEmpty(Messages)
    End Sub

    ''' <summary>Job 30: another program adds an account through frmSupport.AddAccount.</summary>
    <Test> Public Sub AddAccountForACaller()
        frm = Screen.Open("frmSupport")
        accountNo = "111" & Now.ToString("HHmmssfff")
        Dim parent As Integer = Scalar("SELECT Account FROM accAccounts WHERE AccountNumber = '111'")
        Assert.AreEqual(0, CType(frm, SecurityLibrary.frmSupport).AddAccount(accountNo, "صندوق فرعي", "فرعي", "Petty Cash", "Petty", parent, 4, 1, 1, 1))
        Dim levels As Integer = CInt(Scalar("SELECT [Value] FROM cmnSettings WHERE [Group] = 4 AND Market = 1 AND Item = 2"))
        Dim accounts As New Common.clsAccounts(levels, User.Connection, CDate(Now.Date.ToShortDateString), "/", 1, 0, 0, False, Nothing, 0, False, 0, 0, False, 0, False, False)
        Dim id As Integer = accounts.GetAccountId(accountNo, False)
        Assert.AreNotEqual(0, id)
        Assert.AreEqual("صندوق فرعي", accounts.GetAccountName(id))
        Assert.AreEqual(parent, accounts.GetAccountParent(accountNo))
        Assert.IsFalse(accounts.IsNode(accountNo))
        Assert.IsEmpty(Messages)
    End Sub

    ''' <summary>Opens the screen, presses New and chooses the test's user and the type.</summary>
    Private Sub NewRule(ByVal name As String, ByVal type As Integer)
        frm = Screen.Open(name)
        Tool(frm, "New")
        Control(Of ComboBox)(frm, "cmbUsers").SelectedValue = userNo
        Control(Of ComboBox)(frm, "cmbType").SelectedValue = type
    End Sub

    ''' <summary>The saved rules of the test's user, as Type/Value.</summary>
    Private Function Rules() As String()
        Return Query("SELECT Type, [Value] FROM cmnAdvancedSecurity WHERE [User] = @u", "@u", userNo).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0)) & "/" & CStr(r(1))).ToArray()
    End Function

    ''' <summary>Types an account number in the box and moves the focus on, as a user leaves the box.</summary>
    Private Sub TypeAndLeave(ByVal box As String, ByVal text As String)
        Dim txt As TextBox = Control(Of TextBox)(frm, box)
        txt.Focus()
        Pump()
        txt.Text = text
        Control(Of ComboBox)(frm, "cmbUsers").Focus()
        Pump()
    End Sub

    ''' <summary>The text the screen's ErrorProvider shows beside a box.</summary>
    Private Function ErrorText(ByVal provider As String, ByVal box As String) As String
        Dim er As ErrorProvider = frm.GetType().GetProperty(provider, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm, Nothing)
        Return er.GetError(Control(Of TextBox)(frm, box))
    End Function

    ''' <summary>Presses Browse and, in the browser it opens, selects the row of that id and presses OK.</summary>
    Private Sub PickInBrowser(ByVal id As Integer)
        Answers.Enqueue(New Action(Of Form)(Sub(f)
                                                Dim grid As DataGridView = f.Controls.Find("grdRows", True)(0)
                                                For Each row As DataGridViewRow In grid.Rows
                                                    If CInt(row.Cells(0).Value) = id Then grid.CurrentCell = row.Cells(1)
                                                Next
                                                CType(f.Controls.Find("btnOK", True)(0), Button).PerformClick()
                                            End Sub))
        Tool(frm, "Browse")
    End Sub

End Class
