Imports CrystalDecisions.Windows.Forms

<TestFixture> Public Class LogsReportsTests

    ''' <summary>
    ''' A log screen opens on its first table or action type, and the focus leaves its grid, not yet
    ''' filled, for a button as a click moves it.
    ''' </summary>
    <Test> Public Sub LogScreensOpenReadyForAClick()
        For Each name As String In {"frmEntryLog", "frmEntryLogFiles", "frmUserActions"}
            Dim frm As Form = Screen.Open(name)
            Assert.AreEqual(0, Control(Of ComboBox)(frm, "cmbTable").SelectedIndex, name)
            Control(Of DataGrid)(frm, "grdLog").Select()
            Control(Of Button)(frm, "btnLog").Select()
            Assert.AreSame(Control(Of Button)(frm, "btnLog"), frm.ActiveControl, name)
            frm.Close()
        Next
    End Sub

    <Test> Public Sub EntryLogOfOneRecord()
        ' The tag makes the Arabic group name unique, so the id lookup after the two saves finds
        ' exactly this group.
        Dim name As String = "سجل " & Tag()
        Dim groups As Form = Screen.Open("frmUserGroups")
        ' New, one Save, an edit of the English name and a second Save should leave exactly two
        ' log rows for the group: an Insert and then an Update.
        Tool(groups, "New")
        Control(Of TextBox)(groups, "txtBankNameAr").Text = name
        Control(Of TextBox)(groups, "txtBankNamEn").Text = "Logged"
        Tool(groups, "Save")
        Control(Of TextBox)(groups, "txtBankNamEn").Text = "Logged again"
        Tool(groups, "Save")
        groups.Close()
        ' This id is the recordId that both log rows must carry.
        Dim id As Integer = Scalar("SELECT id FROM cmnUserGroups WHERE GroupNameAr = @n", "@n", name)

        Dim frm As Form = Screen.Open("frmEntryLog")
        ' The table entry with value 2 is picked; the rows expected below are this group's,
        ' written by the two saves above.
        Control(Of ComboBox)(frm, "cmbTable").SelectedValue = 2
        ' The queued name is what the record browser opened by the click receives; the second
        ' click below has nothing queued.
        Answers.Enqueue(name)
        Control(Of Button)(frm, "btnLog").PerformClick()
        Dim log As DataView = Shown(frm, "grdLog")
        ' AreEqual on arrays checks order, so the grid must list the Insert before the Update;
        ' each entry is recordId, action and userId joined by spaces, for example "<id> Insert
        ' admin".
        Assert.AreEqual({id & " Insert admin", id & " Update admin"}, Values(log, "recordId", "action", "userId"))

        ' A cancelled browser leaves the grid as it was.
        Control(Of Button)(frm, "btnLog").PerformClick()
        ' Still two rows: the grid keeps the earlier result rather than clearing.
        Assert.AreEqual(2, Shown(frm, "grdLog").Count)
        frm.Close()
    End Sub

    <Test> Public Sub EntryLogOfTableForPeriod()
        Dim day As Date = SomeDay()
        ' The record ids are fixed, so only SomeDay's date keeps these rows apart from other data.
        Dim first As Integer = 900001
        ' The first record changes twice in the period and once after it, the second twice in it,
        ' once late on its last day, the third only at the first instant after it.
        AddLog(first, day.AddDays(1).AddHours(10), "Insert")
        AddLog(first, day.AddDays(2), "Update")
        AddLog(first, day.AddDays(9), "Update")
        AddLog(first + 1, day.AddDays(2).AddHours(15), "Delete")
        ' The to-date covers its whole day: the row at 23:30 on day+3 is in, while the row at
        ' midnight of day+4 is out, as is the one on day+9.
        AddLog(first + 1, day.AddDays(3).AddHours(23.5), "Update")
        AddLog(first + 2, day.AddDays(4), "Insert")

        Dim frm As Form = Screen.Open("frmEntryLogFiles")
        ' Unlike frmEntryLog, whose combo takes a number, this screen's combo takes the table name
        ' itself.
        Control(Of ComboBox)(frm, "cmbTable").SelectedValue = "cmnUserGroups"
        Control(Of DateTimePicker)(frm, "dtFromDate").Value = day
        Control(Of DateTimePicker)(frm, "dtUpToDate").Value = day.AddDays(3)
        Control(Of Button)(frm, "btnLog").PerformClick()
        ' AreEquivalent ignores order; of the six rows, the four from day+1 10:00 to day+3 23:30
        ' are expected.
        CollectionAssert.AreEquivalent({first & " Insert", first & " Update", first + 1 & " Delete", first + 1 & " Update"}, Values(Shown(frm, "grdLog"), "recordId", "action"))
        ' A valid search must show no message box.
        Assert.AreEqual(0, Messages.Count)
        frm.Close()
    End Sub

    <Test> Public Sub UserActionsByTypeAndUser()
        Dim type As String = "Action " & Tag()
        Dim login As String = "act" & Tag()
        ' NewUser returns the new row's id, which AddAction stores as userId; the screen shows the
        ' login instead.
        Dim id As Integer = NewUser(login)
        Dim day As Date = SomeDay()
        ' Three actions of one type: admin's (userId 1) at 09:00 on the from-day, the new user's
        ' at 23:00 the next day and at midnight two days on; the range day to day+1 lists the
        ' first two, in that order.
        AddAction(type, 1, day.AddHours(9))
        AddAction(type, id, day.AddDays(1).AddHours(23))
        AddAction(type, id, day.AddDays(2))

        Dim frm As Form = Screen.Open("frmUserActions")
        Control(Of ComboBox)(frm, "cmbTable").SelectedValue = type
        Control(Of DateTimePicker)(frm, "dtFromDate").Value = day
        Control(Of DateTimePicker)(frm, "dtUpToDate").Value = day.AddDays(1)
        Control(Of Button)(frm, "btnLog").PerformClick()
        ' The User ID column holds logins, "admin" for userId 1, and the array compare fixes their
        ' order.
        Assert.AreEqual({"admin", login}, Values(Shown(frm, "grdLog"), "User ID"))

        ' Ticking ChkUser and leaving txtUser looks the login up; the label then shows the Arabic
        ' full name NewUser stored, and the next search keeps only that user's row.
        Control(Of CheckBox)(frm, "ChkUser").Checked = True
        Leave(frm, "txtUser", login)
        Assert.AreEqual("مستخدم " & login, Control(Of Label)(frm, "lblUserName").Text)
        Control(Of Button)(frm, "btnLog").PerformClick()
        Assert.AreEqual({login}, Values(Shown(frm, "grdLog"), "User ID"))

        ' An unknown login is reported and leaves no name.
        Leave(frm, "txtUser", "no" & login)
        ' Messages held nothing before this point, so the single box is the unknown-login report.
        Assert.AreEqual(1, Messages.Count)
        StringAssert.Contains("no" & login, Messages(0))
        Assert.AreEqual("", Control(Of Label)(frm, "lblUserName").Text)
        frm.Close()
    End Sub

    <Test> Public Sub ExportUserActionsToExcel()
        ' A fresh type keeps the export to this one action.
        Dim type As String = "Export " & Tag()
        Dim day As Date = SomeDay()
        AddAction(type, 1, day.AddHours(11), "تفاصيل")
        Dim frm As Form = Screen.Open("frmUserActions")
        Control(Of ComboBox)(frm, "cmbTable").SelectedValue = type
        Control(Of DateTimePicker)(frm, "dtFromDate").Value = day
        ' From and to on the same day still cover the whole day, so the 11:00 action is listed.
        Control(Of DateTimePicker)(frm, "dtUpToDate").Value = day
        Control(Of Button)(frm, "btnLog").PerformClick()

        ' The export path is the type without spaces, in the temp folder, queued as the save
        ' dialog's answer.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), type.Replace(" ", "") & ".xlsx")
        Answers.Enqueue(path)
        Control(Of Button)(frm, "btnSave").PerformClick()
        ' The only message is the type followed by "_Log.xlsx", not the full path chosen.
        Assert.AreEqual({type & "_Log.xlsx"}, Messages)
        Using book As New ClosedXML.Excel.XLWorkbook(path)
            Dim sheet As ClosedXML.Excel.IXLWorksheet = book.Worksheet(1)
            ' Row 1 is the header, columns 1 to 5.
            Assert.AreEqual({"Action", "User ID", "User Name", "Date", "Details"}, {1, 2, 3, 4, 5}.Select(Function(c) sheet.Cell(1, c).GetString()).ToArray())
            ' Column 4 is skipped here and read as a DateTime below, so the compare does not rest
            ' on how the date is written as text.
            Assert.AreEqual({type, "admin", "مدير النظام", "تفاصيل"}, {1, 2, 3, 5}.Select(Function(c) sheet.Cell(2, c).GetString()).ToArray())
            Assert.AreEqual(day.AddHours(11), sheet.Cell(2, 4).GetDateTime())
            ' An empty row 3 shows that only the one action was exported.
            Assert.IsTrue(sheet.Row(3).IsEmpty())
        End Using
        ' The Using block has released the workbook before the file is deleted.
        IO.File.Delete(path)
        frm.Close()
    End Sub

    <Test> Public Sub FailedLoginTrialsInRange()
        Dim day As Date = SomeDay()
        ' Both date columns get the same @d; only userId, IPAddress and ComputerName are read
        ' back.
        Dim sql As String = "INSERT INTO cmnLoginTrials (logDate, logDate1, IPAddress, ComputerName, userId, Password) VALUES (@d, @d, @ip, 'PC', 'someone', 'x')"
        Query(sql, "@d", day.AddDays(1).AddHours(8), "@ip", "10.0.0.1")
        Query(sql, "@d", day.AddDays(2), "@ip", "10.0.0.2")
        Query(sql, "@d", day.AddDays(3).AddHours(23.5), "@ip", "10.0.0.4")
        Query(sql, "@d", day.AddDays(4), "@ip", "10.0.0.3")

        Dim frm As Form = Screen.Open("frmLoginTrialsError")
        Control(Of DateTimePicker)(frm, "dtFromDate").Value = day
        Control(Of DateTimePicker)(frm, "dtUpToDate").Value = day.AddDays(3)
        ' This screen searches from btnOk and shows its result in the grid named dg.
        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({"someone 10.0.0.1 PC", "someone 10.0.0.2 PC", "someone 10.0.0.4 PC"}, Values(Shown(frm, "dg"), "userId", "IPAddress", "ComputerName"))
        frm.Close()
    End Sub

    <Test> Public Sub AccessLevelsReport()
        Dim frm As Form = Screen.Open("frmAccessLevelsReport")
        Control(Of Button)(frm, "btnOk").PerformClick()
        ' IsSubsetOf lets the default, Arabic report list other systems and functions as well.
        CollectionAssert.IsSubsetOf({"نظام الأمان المستخدمون", "الحسابات ميزان المراجعة"}, Values(ReportRows(frm), "systemName", "procedureName"))
        Assert.AreEqual({"الشركة", "الصلاحيات", "admin"}, Formulas(frm))
        frm.Close()

        ' The second argument opens the screen in English, so system, function and title texts
        ' come back in English.
        frm = Screen.Open("frmAccessLevelsReport", "en")
        Control(Of CheckBox)(frm, "chkAllSystems").Checked = False
        ' With chkAllSystems off, the combo's value 2 limits the report to one system.
        Control(Of ComboBox)(frm, "cmbSystems").SelectedValue = 2
        Control(Of Button)(frm, "btnOk").PerformClick()
        Dim rows As String() = Values(ReportRows(frm), "systemName", "procedureName")
        CollectionAssert.IsSubsetOf({"Accounts Chart of Accounts", "Accounts Journal Vouchers", "Accounts Trial Balance"}, rows)
        ' Every row must begin with "Accounts "; the joined rows serve as the failure message.
        Assert.IsTrue(rows.All(Function(r) r.StartsWith("Accounts ")), String.Join(", ", rows))
        Assert.AreEqual({"The Company", "Access Level", "admin"}, Formulas(frm))
        frm.Close()
    End Sub

    <Test> Public Sub UserAccessLevelsReport()
        Dim t As String = Tag()
        ' Two users, so all-users runs must list both and the single-user run only a.
        Dim a As Integer = NewUser("acl" & t), b As Integer = NewUser("alt" & t)
        ' a: Security Users (1) and User Privileges (4), Accounts Journal Vouchers (2); b: Accounts Chart of Accounts (1).
        Dim sql As String = "INSERT INTO cmnPrivilages ([user], system, accessLevel, active) VALUES (@u, @s, @acl, 1)"
        ' Each level is the sum of the function values in the comment above: 5 = 1 + 4.
        Query(sql, "@u", a, "@s", 1, "@acl", "00000005")
        Query(sql, "@u", a, "@s", 2, "@acl", "00000002")
        Query(sql, "@u", b, "@s", 2, "@acl", "00000001")
        ' No access stored at all (NULL) grants nothing.
        Query(sql, "@u", b, "@s", 1, "@acl", DBNull.Value)
        ' Expected rows start with the login, the full name "مستخدم " plus login, and a trailing
        ' space before systemName and procedureName.
        Dim ua As String = "acl" & t & " مستخدم acl" & t & " ", ub As String = "alt" & t & " مستخدم alt" & t & " "
        Dim frm As Form = Screen.Open("frmUserAccessLevelsReport")
        ' rows re-reads the report on each call, so it always sees the latest run.
        Dim rows As Func(Of String()) = Function() Values(ReportRows(frm), "UserId", "UserName", "systemName", "procedureName")
        ' mine keeps only rows holding the tag, since all-users runs also list other users'
        ' rights.
        Dim mine As Func(Of String()) = Function() rows().Where(Function(r) r.Contains(t)).ToArray()

        Control(Of Button)(frm, "btnOk").PerformClick()
        ' b's NULL level on system 1 adds no row, so b shows only Chart of Accounts.
        CollectionAssert.AreEquivalent({ua & "نظام الأمان المستخدمون", ua & "نظام الأمان صلاحيات المستخدمين", ua & "الحسابات القيود اليومية", ub & "الحسابات دليل الحسابات"}, mine())
        Assert.AreEqual({"الشركة", "صلاحيات المستخدمين", "admin"}, Formulas(frm))

        ' With chkAllUsers off the run is limited to a, so the unfiltered rows must be exactly a's
        ' three.
        Control(Of CheckBox)(frm, "chkAllUsers").Checked = False
        Control(Of ComboBox)(frm, "cmbUsers").SelectedValue = a
        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({ua & "نظام الأمان المستخدمون", ua & "نظام الأمان صلاحيات المستخدمين", ua & "الحسابات القيود اليومية"}, rows())

        Control(Of CheckBox)(frm, "chkAllSystems").Checked = False
        ' Adding system 2 as a filter leaves only a's Journal Vouchers.
        Control(Of ComboBox)(frm, "cmbSystems").SelectedValue = 2
        Control(Of Button)(frm, "btnOk").PerformClick()
        Assert.AreEqual({ua & "الحسابات القيود اليومية"}, rows())

        ' All users again with system 2 still chosen: a's and b's Accounts rows, and every listed
        ' system is Accounts.
        Control(Of CheckBox)(frm, "chkAllUsers").Checked = True
        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({ua & "الحسابات القيود اليومية", ub & "الحسابات دليل الحسابات"}, mine())
        Assert.IsTrue(Values(ReportRows(frm), "systemName").All(Function(s) s = "الحسابات"))
        frm.Close()
    End Sub

    <Test> Public Sub GroupAccessLevelsReport()
        Dim t As String = Tag()
        Dim g As Integer = NewGroup("مجموعة " & t), h As Integer = NewGroup("أخرى " & t)
        ' g: Security Users (1) and User Groups (2), Accounts Trial Balance (4); h: Security Group Privileges (8).
        Dim sql As String = "INSERT INTO cmnGroupPrivilages ([group], system, accessLevel) VALUES (@g, @s, @acl)"
        ' 3 = 1 + 2 gives Users and User Groups; 4 on system 2 gives Trial Balance; h's 8 on
        ' system 1 gives Group Privileges.
        Query(sql, "@g", g, "@s", 1, "@acl", "00000003")
        Query(sql, "@g", g, "@s", 2, "@acl", "00000004")
        Query(sql, "@g", h, "@s", 1, "@acl", "00000008")
        ' Prefixes of the expected rows: group name, then a space before systemName.
        Dim gs As String = "مجموعة " & t & " ", hs As String = "أخرى " & t & " "
        Dim frm As Form = Screen.Open("frmGroupAccessLevelsReport")
        Dim rows As Func(Of String()) = Function() Values(ReportRows(frm), "GroupName", "systemName", "procedureName")
        Dim mine As Func(Of String()) = Function() rows().Where(Function(r) r.Contains(t)).ToArray()

        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({gs & "نظام الأمان المستخدمون", gs & "نظام الأمان مجموعات المستخدمين", gs & "الحسابات ميزان المراجعة", hs & "نظام الأمان صلاحيات المجموعات"}, mine())
        Assert.AreEqual({"الشركة", "صلاحيات مجموعات المستخدمين", "admin"}, Formulas(frm))

        Control(Of CheckBox)(frm, "chkAllGroups").Checked = False
        ' Group g alone: exactly its three rows, unfiltered.
        Control(Of ComboBox)(frm, "cmbGroups").SelectedValue = g
        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({gs & "نظام الأمان المستخدمون", gs & "نظام الأمان مجموعات المستخدمين", gs & "الحسابات ميزان المراجعة"}, rows())

        Control(Of CheckBox)(frm, "chkAllSystems").Checked = False
        ' Adding system 1 as a filter drops g's Trial Balance.
        Control(Of ComboBox)(frm, "cmbSystems").SelectedValue = 1
        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({gs & "نظام الأمان المستخدمون", gs & "نظام الأمان مجموعات المستخدمين"}, rows())

        ' All groups on system 1: g's two and h's one, and every system is Security.
        Control(Of CheckBox)(frm, "chkAllGroups").Checked = True
        Control(Of Button)(frm, "btnOk").PerformClick()
        CollectionAssert.AreEquivalent({gs & "نظام الأمان المستخدمون", gs & "نظام الأمان مجموعات المستخدمين", hs & "نظام الأمان صلاحيات المجموعات"}, mine())
        Assert.IsTrue(Values(ReportRows(frm), "systemName").All(Function(s) s = "نظام الأمان"))
        frm.Close()
    End Sub

    <Test> Public Sub SecurityActionsReport()
        Dim login As String = "sec" & Tag()
        Dim id As Integer = NewUser(login)
        Dim day As Date = SomeDay()
        ' userId is the actor and userId1 the user whose rights were used; the report shows the
        ' second as User2, by login, so "admin" for 1.
        Dim sql As String = "INSERT INTO cmnSecurityActions (userId, userId1, system, procedurLevel, wordNumber, logDate, logDate1, IPAddress, computerName, sucessful) " &
            "VALUES (@u, @u1, @s, @l, 1, @d, @d, '10.0.0.9', 'PC', @ok)"
        ' Users passed on the own rights, Journal Vouchers failed on admin's rights late on the to-day, then one after the period.
        Query(sql, "@u", id, "@u1", id, "@s", 1, "@l", 1, "@d", day.AddDays(1), "@ok", True)
        ' The 23:30 row on the to-day is in range; the day+9 row is not.
        Query(sql, "@u", id, "@u1", 1, "@s", 2, "@l", 2, "@d", day.AddDays(3).AddHours(23.5), "@ok", False)
        Query(sql, "@u", id, "@u1", id, "@s", 1, "@l", 1, "@d", day.AddDays(9), "@ok", True)
        ' The highest audit id before the screen opens, so the count at the end sees only this
        ' test's runs.
        Dim last As Integer = Scalar("SELECT MAX(ID) FROM cmnUserActions")

        Dim frm As Form = Screen.Open("frmSecurityActionsReport")
        ' Load shows the screen's own "open DataReader" message: its system combo handler runs during the fill.
        Messages.Clear()
        Control(Of DateTimePicker)(frm, "dtFromDate").Value = day
        Control(Of DateTimePicker)(frm, "dtUpToDate").Value = day.AddDays(3)
        ' ChkUser and the login limit the report to the new user's rows.
        Control(Of CheckBox)(frm, "ChkUser").Checked = True
        Leave(frm, "txtUser", login)
        Control(Of Button)(frm, "btnOk").PerformClick()
        ' AreEquivalent ignores order; sucessful shows as True or False.
        CollectionAssert.AreEquivalent({login & " المستخدمون True " & login, login & " القيود اليومية False admin"}, Values(ReportRows(frm), "userId", "procedureNameAr", "sucessful", "User2"))
        Assert.AreEqual("الشركة", Formulas(frm)(0))
        ' The title is only checked to contain these words, not to equal them.
        StringAssert.Contains("حركات المستخدمين", Formulas(frm)(1))
        Assert.AreEqual("admin", Formulas(frm)(2))

        ' chkFaild keeps only the failed row.
        Control(Of CheckBox)(frm, "chkFaild").Checked = True
        Control(Of Button)(frm, "btnOk").PerformClick()
        Assert.AreEqual({login & " القيود اليومية False admin"}, Values(ReportRows(frm), "userId", "procedureNameAr", "sucessful", "User2"))
        ' No message since the clear above.
        Assert.AreEqual(0, Messages.Count)
        ' Each run is logged for the user who ran it.
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM cmnUserActions WHERE ID > @id AND actionType = 'Security Actions Report' AND userId = 1", "@id", last))
        frm.Close()
    End Sub

    ' A short unique text for the names of a test's own rows.
    Private Function Tag() As String
        ' "N" gives 32 hex digits without dashes; the first eight keep names apart.
        Return Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' A day of its own for a test's dated rows, so a date range holds only them.
    Private Function SomeDay() As Date
        ' A Random seeded from a fresh Guid's hash; Next(0, 30000) adds 0 to 29999 days to the
        ' start of 1900, so two tests rarely share a day or the few days after it.
        Return #1/1/1900#.AddDays(New Random(Guid.NewGuid().GetHashCode()).Next(0, 30000))
    End Function

    Private Function NewUser(ByVal login As String) As Integer
        ' The Arabic full name is "مستخدم " plus the login; labels and report rows above expect
        ' exactly that text.
        Query("INSERT INTO cmnUsers (fullNameAr, fullNameEn, userId, userLevel, wordNumber, Branch) VALUES (@ar, @login, @login, 0, 0, 1)", "@ar", "مستخدم " & login, "@login", login)
        ' The login is unique by tag, so the lookup returns the new row's id.
        Return Scalar("SELECT id FROM cmnUsers WHERE userId = @login", "@login", login)
    End Function

    Private Function NewGroup(ByVal name As String) As Integer
        ' The same name goes in both language columns, so either language shows it.
        Query("INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn) VALUES (@n, @n)", "@n", name)
        Return Scalar("SELECT id FROM cmnUserGroups WHERE GroupNameAr = @n", "@n", name)
    End Function

    Private Sub AddLog(ByVal recordId As Integer, ByVal day As Date, ByVal action As String)
        ' Every log row is written as by admin; only recordId, action and date vary.
        Query("INSERT INTO Log_cmnUserGroups (recordId, logDate, userId, action) VALUES (@r, @d, 'admin', @a)", "@r", recordId, "@d", day, "@a", action)
    End Sub

    Private Sub AddAction(ByVal type As String, ByVal userId As Integer, ByVal day As Date, Optional ByVal details As String = "")
        ' details defaults to empty; only the export test sets it.
        Query("INSERT INTO cmnUserActions (actionType, details, userId, logDate) VALUES (@t, @x, @u, @d)", "@t", type, "@x", details, "@u", userId, "@d", day)
    End Sub

    ' Types a login into the box and moves the focus on, as a user leaving the box does.
    Private Sub Leave(ByVal frm As Form, ByVal box As String, ByVal text As String)
        ' Focus first, so the box holds the focus while its text changes and loses it when a
        ' button takes it.
        Control(Of TextBox)(frm, box).Focus()
        Control(Of TextBox)(frm, box).Text = text
        Pump()
        ' The log screens have btnLog, the report screens btnOk; moving the focus to whichever
        ' exists makes the box's leave handling run.
        Control(Of Button)(frm, If(frm.Controls.Find("btnLog", True).Length > 0, "btnLog", "btnOk")).Focus()
        ' Pumped again so that handling finishes before the caller asserts.
        Pump()
    End Sub

    ' The rows an old-style DataGrid shows.
    Private Function Shown(ByVal frm As Form, ByVal grid As String) As DataView
        Dim g As DataGrid = Control(Of DataGrid)(frm, grid)
        ' The BindingContext for the grid's DataSource and DataMember gives its CurrencyManager,
        ' whose List is the DataView the grid shows, with any sort or filter applied; the cast
        ' fails if the grid is bound to anything else.
        Return CType(CType(frm.BindingContext(g.DataSource, g.DataMember), CurrencyManager).List, DataView)
    End Function

    ' The rows the report viewer shows.
    Private Function ReportRows(ByVal frm As Form) As DataTable
        ' The first control named grdRows found anywhere inside the viewer; its DataSource is
        ' taken as a DataTable.
        Return CType(Control(Of CrystalReportViewer)(frm, "CrystalReportViewer1").Controls.Find("grdRows", True)(0), DataGridView).DataSource
    End Function

    ' The report's Firm, ReportTitle and UserID as the viewer shows them.
    Private Function Formulas(ByVal frm As Form) As String()
        ' Label texts in this order: firm, report title, user id.
        Return {"lblFirm", "lblReportTitle", "lblUserID"}.Select(Function(n) Control(Of Label)(frm, n).Text).ToArray()
    End Function

    ' Each row's values of the columns, joined by spaces.
    Private Function Values(ByVal rows As Object, ByVal ParamArray columns As String()) As String()
        ' A DataTable is read through its DefaultView; anything else must already be a DataView.
        Dim view As DataView = If(TypeOf rows Is DataTable, CType(rows, DataTable).DefaultView, rows)
        ' CStr of each column value, joined by one space: recordId 5, action Insert and userId
        ' admin give "5 Insert admin".
        Return view.Cast(Of DataRowView)().Select(Function(r) String.Join(" ", columns.Select(Function(c) CStr(r(c))))).ToArray()
    End Function

End Class
