''' <summary>
''' Tests drive the user and group privilege screens, the function browser and the password policy
''' screen through their controls, then check the stored rights, audit rows and messages. Helpers
''' create a uniquely named user or group, open a screen on it, select list items and click buttons,
''' calling Pump after acting so the screen's handlers finish before the asserts. Moving items
''' between the allowed and denied lists writes nothing until Save. Access levels are strings of
''' eight-character words whose values add up the functions granted, for example "00000005" for the
''' functions worth 1 and 4. Tests that change shared rows put them back in Finally blocks.
''' </summary>
<TestFixture> Public Class PrivilegesTests

    ''' <summary>
    ''' The Arabic names the default-language lists show for systems 1 and 2.
    ''' </summary>
    Const Security As String = "نظام الأمان", Accounts As String = "الحسابات"

    ''' <summary>A new user of its own; returns the id, login in login.</summary>
    Private Function NewUser(ByRef login As String) As Integer
        ' Eight hex digits of a new Guid make the login unique; ByRef hands it back to the caller.
        login = "priv" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Full names "مستخدم " and "User " plus login; the label check expects the Arabic one.
        Query("INSERT INTO cmnUsers (fullNameAr, fullNameEn, userId, userLevel, wordNumber, Branch) VALUES (@a, @e, @u, 2, 1, 1)",
              "@a", "مستخدم " & login, "@e", "User " & login, "@u", login)
        Return Scalar("SELECT id FROM cmnUsers WHERE userId = @u", "@u", login)
    End Function

    Private Function NewGroup(ByRef name As String) As Integer
        ' Same for groups, with one name in both language columns.
        name = "مجموعة " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Query("INSERT INTO cmnUserGroups (GroupNameAr, GroupNameEn) VALUES (@a, @a)", "@a", name)
        Return Scalar("SELECT id FROM cmnUserGroups WHERE GroupNameAr = @a", "@a", name)
    End Function

    ''' <summary>Opens a privileges screen and picks the user or group in its combo.</summary>
    Private Function OpenFor(ByVal screen As String, ByVal combo As String, ByVal id As Integer) As Form
        Dim frm As Form = Open(screen)
        ' Setting SelectedValue to the id picks that row; Pump then lets the screen fill its lists
        ' for it.
        Control(Of ComboBox)(frm, combo).SelectedValue = id
        Pump()
        Return frm
    End Function

    Private Function Items(ByVal frm As Form, ByVal list As String) As String()
        ' Items as their text, in list order.
        Return Control(Of ListBox)(frm, list).Items.Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
    End Function

    ''' <summary>Selects the named items of a list, as a user clicks them.</summary>
    Private Sub Pick(ByVal frm As Form, ByVal list As String, ParamArray ByVal names As String())
        Dim lst As ListBox = Control(Of ListBox)(frm, list)
        For Each name As String In names
            ' A name missing from the list makes IndexOf return -1 and SetSelected throw, so a
            ' wrong name fails at once.
            lst.SetSelected(lst.Items.IndexOf(name), True)
        Next
        Pump()
    End Sub

    Private Sub Click(ByVal frm As Form, ByVal button As String)
        Control(Of Button)(frm, button).PerformClick()
        Pump()
    End Sub

    Private Function Audits(ByVal action As String, ByVal details As String) As Integer
        ' Counts rows with exactly this details text by userId 1.
        Return Scalar("SELECT COUNT(*) FROM cmnUserActions WHERE actionType = @a AND details = @d AND userId = 1", "@a", action, "@d", details)
    End Function

    Private Function Level(ByVal table As String, ByVal key As String, ByVal id As Integer, ByVal system As Integer) As Object
        ' Table and key column go into the SQL text in brackets; id and system are parameters.
        Return Scalar("SELECT accessLevel FROM " & table & " WHERE [" & key & "] = @id AND system = @s", "@id", id, "@s", system)
    End Function

    <Test> Public Sub GrantAndDenySystemsToUser()
        Dim login As String = Nothing
        Dim id As Integer = NewUser(login)
        Dim frm As Form = OpenFor("frmPrivilages", "cmbUsers", id)
        Assert.AreEqual("مستخدم " & login, Control(Of Label)(frm, "lblUserName").Text)
        ' A new user has no rights, so both systems start denied.
        CollectionAssert.AreEquivalent({Security, Accounts}, Items(frm, "lstDeniedSystems"))
        CollectionAssert.IsEmpty(Items(frm, "lstAllowedSystems"))

        Pick(frm, "lstDeniedSystems", Security, Accounts)
        Click(frm, "btnAllowSystem")
        CollectionAssert.AreEquivalent({Security, Accounts}, Items(frm, "lstAllowedSystems"))
        Click(frm, "btnSave")
        Dim rows As DataTable = Query("SELECT system, accessLevel, active, interfaceLanguage FROM cmnPrivilages WHERE [user] = @u ORDER BY system", "@u", id)
        Assert.AreEqual(2, rows.Rows.Count)
        ' Granting a system writes system 1 with an empty level, active, and interfaceLanguage 0.
        Assert.AreEqual({1, "", True, 0}, rows.Rows(0).ItemArray)
        ' Audit details are key=value pairs separated by ۞, one row per system granted.
        Assert.AreEqual(1, Audits("Grant Access to System for a User", "UserName=" & login & "۞System=" & Security))
        Assert.AreEqual(1, Audits("Grant Access to System for a User", "UserName=" & login & "۞System=" & Accounts))

        Dim allowed As CheckedListBox = Control(Of CheckedListBox)(frm, "lstAllowedSystems")
        ' Unticking Accounts in the allowed list marks it inactive, while denying Security removes
        ' it.
        allowed.SetItemChecked(allowed.Items.IndexOf(Accounts), False)
        Pick(frm, "lstAllowedSystems", Security)
        Click(frm, "btnDenySystem")
        Click(frm, "btnSave")
        rows = Query("SELECT system, active FROM cmnPrivilages WHERE [user] = @u", "@u", id)
        Assert.AreEqual(1, rows.Rows.Count)
        ' Only system 2 remains, with active False from the untick.
        Assert.AreEqual({2, False}, rows.Rows(0).ItemArray)
        Assert.AreEqual(1, Audits("Deny Access to System for a User", "UserName=" & login & "۞System=" & Security))
        ' No message box during these saves.
        Assert.IsEmpty(Messages)
        frm.Close()

        frm = OpenFor("frmPrivilages", "cmbUsers", id)
        Assert.AreEqual({Accounts}, Items(frm, "lstAllowedSystems"))
        ' Reopened, the inactive system is listed but unticked.
        Assert.IsFalse(Control(Of CheckedListBox)(frm, "lstAllowedSystems").GetItemChecked(0), "inactive system shown unticked")

        ' A save that fails (the row came in meanwhile) keeps the grant pending; once the row is gone, Save writes it.
        Pick(frm, "lstDeniedSystems", Security)
        Click(frm, "btnAllowSystem")
        ' A row written behind the screen's back, so the screen's own insert hits the key.
        Query("INSERT INTO cmnPrivilages VALUES (@u, 1, '00000001', 1, NULL, 0)", "@u", id)
        Click(frm, "btnSave")
        ' Single: exactly one message, the server's key error.
        StringAssert.Contains("PRIMARY KEY", Messages.Single())
        Query("DELETE FROM cmnPrivilages WHERE [user] = @u AND system = 1", "@u", id)
        Click(frm, "btnSave")
        ' The pending grant is written on the second Save, with an empty level.
        Assert.AreEqual("", Level("cmnPrivilages", "user", id, 1))
        ' Two in all, the first grant of Security and this one, so the failed save added none.
        Assert.AreEqual(2, Audits("Grant Access to System for a User", "UserName=" & login & "۞System=" & Security))
        frm.Close()
    End Sub

    <Test> Public Sub GrantAndDenyFunctionsToUser()
        Dim login As String = Nothing
        Dim id As Integer = NewUser(login)
        ' Users (level 1) and User Privileges (level 4) granted.
        Query("INSERT INTO cmnPrivilages VALUES (@u, 1, '00000005', 1, NULL, 0)", "@u", id)
        Dim frm As Form = OpenFor("frmPrivilages", "cmbUsers", id)
        Pick(frm, "lstAllowedSystems", Security)
        ' Only Users and User Privileges are allowed; the other six functions are denied.
        CollectionAssert.AreEquivalent({"المستخدمون", "صلاحيات المستخدمين"}, Items(frm, "lstAllowedProcedures"))
        Assert.AreEqual(6, Items(frm, "lstDeniedProcedures").Length)

        Pick(frm, "lstDeniedProcedures", "مجموعات المستخدمين")
        Click(frm, "btnAllowProcedure")
        Pick(frm, "lstAllowedProcedures", "المستخدمون")
        ' The deny button's name is btmDenyProcedure.
        Click(frm, "btmDenyProcedure")
        Click(frm, "btnSave")
        ' 5 - Users (1) + User Groups (2) = 6, written as the eight digits "00000006".
        Assert.AreEqual("00000006", Level("cmnPrivilages", "user", id, 1))
        Dim text As String = "UserName=" & login & "۞System=" & Security & "۞Function="
        Assert.AreEqual(1, Audits("Grant Access to Function for a User", text & "مجموعات المستخدمين"))
        Assert.AreEqual(1, Audits("Deny Access to Function for a User", text & "المستخدمون"))
        frm.Close()

        frm = OpenFor("frmPrivilages", "cmbUsers", id)
        Pick(frm, "lstAllowedSystems", Security)
        ' Reopened, the lists follow the stored level.
        CollectionAssert.AreEquivalent({"مجموعات المستخدمين", "صلاحيات المستخدمين"}, Items(frm, "lstAllowedProcedures"))
        CollectionAssert.Contains(Items(frm, "lstDeniedProcedures"), "المستخدمون")
        Assert.IsEmpty(Messages)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Access level words as the lists read and write them: an empty level grants nothing, a
    ''' function of word 2 is written after padding the empty level to two words and read back from
    ''' there, and inactive functions are not listed.
    ''' </summary>
    <Test> Public Sub UserAccessLevelWords()
        Dim login As String = Nothing
        Dim id As Integer = NewUser(login)
        ' One above the highest system number, so the test's system is new; the Finally block
        ' removes it.
        Dim sys As Integer = Scalar("SELECT MAX(systemNo) + 1 FROM cmnSystems")
        Dim name As String = "نظام " & login
        Query("INSERT INTO cmnSystems VALUES (@s, @n, @n)", "@s", sys, "@n", name)
        ' Three functions: A worth 1 in word 1, B worth 2 in word 2, and C worth 4 in word 2 but
        ' inactive, so C is never listed.
        Query("INSERT INTO cmnAccessLevels VALUES (@s, N'أ', 'A', 1, 1, 1), (@s, N'ب', 'B', 2, 2, 1), (@s, N'ج', 'C', 4, 2, 0)", "@s", sys)
        ' An empty level: nothing granted in any word.
        Query("INSERT INTO cmnPrivilages VALUES (@u, @s, '', 1, NULL, 0)", "@u", id, "@s", sys)
        Try
            Dim frm As Form = OpenFor("frmPrivilages", "cmbUsers", id)
            Pick(frm, "lstAllowedSystems", name)
            Assert.IsEmpty(Items(frm, "lstAllowedProcedures"))
            Assert.AreEqual({"أ", "ب"}, Items(frm, "lstDeniedProcedures"))
            Pick(frm, "lstDeniedProcedures", "ب")
            Click(frm, "btnAllowProcedure")
            Click(frm, "btnSave")
            ' B is in word 2, so the empty level is first padded to two words: "00000000" for word
            ' 1, then "00000002" for word 2.
            Assert.AreEqual("0000000000000002", Level("cmnPrivilages", "user", id, sys))
            frm.Close()

            frm = OpenFor("frmPrivilages", "cmbUsers", id)
            Pick(frm, "lstAllowedSystems", name)
            ' Read back from word 2, B is allowed and A still denied.
            Assert.AreEqual({"ب"}, Items(frm, "lstAllowedProcedures"))
            Assert.AreEqual({"أ"}, Items(frm, "lstDeniedProcedures"))
            Assert.IsEmpty(Messages)
            frm.Close()
        Finally
            ' Privileges and functions go before the system row they name.
            Query("DELETE FROM cmnPrivilages WHERE [user] = @u", "@u", id)
            Query("DELETE FROM cmnAccessLevels WHERE system = @s", "@s", sys)
            Query("DELETE FROM cmnSystems WHERE systemNo = @s", "@s", sys)
        End Try
    End Sub

    <Test> Public Sub CopyGroupRightsToUser()
        Dim login As String = Nothing, group As String = Nothing
        Dim id As Integer = NewUser(login)
        Dim gid As Integer = NewGroup(group)
        ' The group grants 3 on system 1; the user starts with system 1 at "00000010", inactive,
        ' and system 2 at "00000001".
        Query("INSERT INTO cmnGroupPrivilages VALUES (@g, 1, '00000003')", "@g", gid)
        Query("INSERT INTO cmnPrivilages VALUES (@u, 1, '00000010', 0, NULL, 1), (@u, 2, '00000001', 1, NULL, 1)", "@u", id)
        ' In English the lists show the English names after the copy too.
        Dim frm As Form = Open("frmPrivilages", "en")
        Control(Of ComboBox)(frm, "cmbUsers").SelectedValue = id
        ' Ticking chkUserGroups lets cmbGroups choose a group; choosing one replaces the lists
        ' with the group's systems, shown in English here.
        Control(Of CheckBox)(frm, "chkUserGroups").Checked = True
        Pump()
        Control(Of ComboBox)(frm, "cmbGroups").SelectedValue = gid
        Pump()
        Assert.AreEqual({"Security"}, Items(frm, "lstAllowedSystems"))
        ' Accounts, which the user had, now shows as denied because the group lacks it.
        Assert.AreEqual({"Accounts"}, Items(frm, "lstDeniedSystems"))
        Click(frm, "btnSave")

        Dim rows As DataTable = Query("SELECT system, accessLevel, active, interfaceLanguage FROM cmnPrivilages WHERE [user] = @u", "@u", id)
        Assert.AreEqual(1, rows.Rows.Count)
        ' After Save the user's rows equal the group's: system 1 with level "00000003", active,
        ' and no system 2 row.
        Assert.AreEqual({1, "00000003", True, 0}, rows.Rows(0).ItemArray)
        Assert.AreEqual(1, Audits("Add User to Group", "UserName=" & login & "۞GroupName=" & group))
        Assert.IsEmpty(Messages)
        frm.Close()
    End Sub

    ''' <summary>Ticking the group box chooses no group, so picking the first group copies it.</summary>
    <Test> Public Sub CopyFirstGroupToUser()
        Dim login As String = Nothing
        Dim id As Integer = NewUser(login)
        Dim first As DataRow = Query("SELECT id, GroupNameAr FROM cmnUserGroups ORDER BY id").Rows(0)
        Query("INSERT INTO cmnPrivilages VALUES (@u, 2, '00000001', 1, NULL, 1)", "@u", id)
        Query("INSERT INTO cmnGroupPrivilages VALUES (@g, 1, '00000003')", "@g", first("id"))
        Try
            Dim frm As Form = OpenFor("frmPrivilages", "cmbUsers", id)
            Control(Of CheckBox)(frm, "chkUserGroups").Checked = True
            Pump()
            ' Ticking the box leaves the combo at -1, so setting index 0 is a change and copies
            ' the first group.
            Assert.AreEqual(-1, Control(Of ComboBox)(frm, "cmbGroups").SelectedIndex)
            Control(Of ComboBox)(frm, "cmbGroups").SelectedIndex = 0
            Pump()
            Assert.AreEqual({Security}, Items(frm, "lstAllowedSystems"))
            Click(frm, "btnSave")
            ' Rows flattened into system and level pairs: only system 1 with "00000003".
            Assert.AreEqual({1, "00000003"}, Query("SELECT system, accessLevel FROM cmnPrivilages WHERE [user] = @u", "@u", id).Rows.Cast(Of DataRow)().SelectMany(Function(r) r.ItemArray).ToArray())
            Assert.AreEqual(1, Audits("Add User to Group", "UserName=" & login & "۞GroupName=" & CStr(first("GroupNameAr"))))
            frm.Close()
        Finally
            ' The extra privilege row on the shared first group is removed even on failure.
            Query("DELETE FROM cmnGroupPrivilages WHERE [group] = @g", "@g", first("id"))
        End Try
    End Sub

    <Test> Public Sub BrowseActiveFunctions()
        Dim frm As Form = Open("frmPrivilages")
        Dim listed As DataTable = Nothing
        ' The queued action is handed the browser form the click opens; it copies the grid's rows
        ' and cancels.
        Answers.Enqueue(New Action(Of Form)(Sub(br)
                                                listed = CType(Control(Of DataGridView)(br, "grdRows").DataSource, DataView).ToTable()
                                                br.DialogResult = DialogResult.Cancel
                                            End Sub))
        Click(frm, "btnB")
        ' The row count must equal that of active access levels joined to their systems.
        Assert.AreEqual(Scalar("SELECT COUNT(*) FROM cmnAccessLevels INNER JOIN cmnSystems ON systemNo = system WHERE Active = 1"), listed.Rows.Count)
        ' Two columns, function then system, named in Arabic.
        Assert.AreEqual({"الصلاحية", "النظام"}, listed.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        ' DataTable.Select with bracketed column names must find the Users function of Security
        ' exactly once.
        Assert.AreEqual(1, listed.Select("[الصلاحية] = 'المستخدمون' AND [النظام] = '" & Security & "'").Length)
        Assert.IsEmpty(Messages)
        frm.Close()
    End Sub

    <Test> Public Sub GrantAndDenySystemsToGroup()
        Dim group As String = Nothing
        Dim gid As Integer = NewGroup(group)
        Dim frm As Form = OpenFor("frmGroupPrivilages", "cmbGroups", gid)
        CollectionAssert.AreEquivalent({Security, Accounts}, Items(frm, "lstDeniedSystems"))
        Pick(frm, "lstDeniedSystems", Security, Accounts)
        Click(frm, "btnAllowSystem")
        CollectionAssert.AreEquivalent({Security, Accounts}, Items(frm, "lstAllowedSystems"))
        Click(frm, "btnSave")
        ' Both granted systems are stored with an empty level.
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM cmnGroupPrivilages WHERE [group] = @g AND accessLevel = ''", "@g", gid))
        Assert.AreEqual(1, Audits("Grant Access to System for a Group", "GroupName=" & group & "۞System=" & Security))
        Assert.AreEqual(1, Audits("Grant Access to System for a Group", "GroupName=" & group & "۞System=" & Accounts))

        Pick(frm, "lstAllowedSystems", Security)
        Click(frm, "btnDenySystem")
        Click(frm, "btnSave")
        ' Only system 2 is left after Security is denied.
        Assert.AreEqual({2}, Query("SELECT system FROM cmnGroupPrivilages WHERE [group] = @g", "@g", gid).Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())
        Assert.AreEqual(1, Audits("Deny Access to System for a Group", "GroupName=" & group & "۞System=" & Security))
        Assert.IsEmpty(Messages)
        frm.Close()
    End Sub

    ''' <summary>The group screen shows its first group's systems as it opens.</summary>
    <Test> Public Sub GroupPrivilegesOpenOnFirstGroup()
        ' The lowest group id, the one the screen opens on.
        Dim first As Integer = Scalar("SELECT id FROM cmnUserGroups ORDER BY id")
        Query("INSERT INTO cmnGroupPrivilages VALUES (@g, 2, '00000001')", "@g", first)
        Try
            Dim frm As Form = Open("frmGroupPrivilages")
            ' The combo starts on that group, and the lists show its stored system.
            Assert.AreEqual(first, Control(Of ComboBox)(frm, "cmbGroups").SelectedValue)
            Assert.AreEqual({Accounts}, Items(frm, "lstAllowedSystems"))
            Assert.AreEqual({Security}, Items(frm, "lstDeniedSystems"))
            frm.Close()
        Finally
            Query("DELETE FROM cmnGroupPrivilages WHERE [group] = @g", "@g", first)
        End Try
    End Sub

    <Test> Public Sub GrantAndDenyFunctionsToGroup()
        Dim group As String = Nothing
        Dim gid As Integer = NewGroup(group)
        ' 5 = Users (1) + User Privileges (4), as in the user test.
        Query("INSERT INTO cmnGroupPrivilages VALUES (@g, 1, '00000005')", "@g", gid)
        Dim frm As Form = OpenFor("frmGroupPrivilages", "cmbGroups", gid)
        Pick(frm, "lstAllowedSystems", Security)
        CollectionAssert.AreEquivalent({"المستخدمون", "صلاحيات المستخدمين"}, Items(frm, "lstAllowedProcedures"))

        Pick(frm, "lstDeniedProcedures", "مجموعات المستخدمين")
        Click(frm, "btnAllowProcedure")
        Pick(frm, "lstAllowedProcedures", "المستخدمون")
        Click(frm, "btmDenyProcedure")
        Click(frm, "btnSave")
        ' Same arithmetic as for users: 5 - 1 + 2 = 6.
        Assert.AreEqual("00000006", Level("cmnGroupPrivilages", "group", gid, 1))
        Dim text As String = "GroupName=" & group & "۞System=" & Security & "۞Function="
        Assert.AreEqual(1, Audits("Grant Access to Function for a Group", text & "مجموعات المستخدمين"))
        Assert.AreEqual(1, Audits("Deny Access to Function for a Group", text & "المستخدمون"))
        Assert.IsEmpty(Messages)
        frm.Close()
    End Sub

    <Test> Public Sub SetPasswordPolicy()
        ' Items 1 to 5 in order: minimum length, password change, expiry interval, alphanumeric
        ' box, unique password box.
        Dim settings As String = "SELECT [Value] FROM cmnSecuritySettings WHERE [Group] = 1 ORDER BY Item"
        Try
            Dim frm As Form = Open("frmSettings", "en")
            Assert.AreEqual("Minimum Password Length", Control(Of Label)(frm, "lblMinLength").Text)
            ' The screen opens on the seed values the Finally block writes back.
            Assert.AreEqual({"6", "90", "7"}, {Control(Of TextBox)(frm, "txtMinLength").Text, Control(Of TextBox)(frm, "txtPasswordChange").Text, Control(Of TextBox)(frm, "txtExpiryInterval").Text})
            Assert.IsTrue(Control(Of CheckBox)(frm, "chkAlphaNumeric").Checked)
            Assert.IsTrue(Control(Of CheckBox)(frm, "chkUniquePassword").Checked)

            Control(Of TextBox)(frm, "txtMinLength").Text = "8"
            Control(Of TextBox)(frm, "txtPasswordChange").Text = "30"
            Control(Of TextBox)(frm, "txtExpiryInterval").Text = "5"
            Control(Of CheckBox)(frm, "chkAlphaNumeric").Checked = False
            Click(frm, "btnSave")
            ' A ticked box is saved as -1, the number Visual Basic gives True, and an unticked one
            ' as 0; the seed's 1 also opened as ticked.
            Assert.AreEqual({"8", "30", "5", "0", "-1"}, Query(settings).Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())

            ' Text in a number box is stored as its leading number, or 0.
            Control(Of TextBox)(frm, "txtMinLength").Text = "abc"
            Control(Of TextBox)(frm, "txtPasswordChange").Text = "12x"
            Click(frm, "btnSave")
            ' "abc" has no leading number, so 0; "12x" keeps 12; the expiry interval and both
            ' boxes keep their saved values.
            Assert.AreEqual({"0", "12", "5", "0", "-1"}, Query(settings).Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray())
            Assert.IsEmpty(Messages)
            frm.Close()
        Finally
            ' Restores all five items to the seed values even when an assert fails.
            Dim seed As String() = {"6", "90", "7", "1", "1"}
            For item As Integer = 1 To 5
                Query("UPDATE cmnSecuritySettings SET [Value] = @v WHERE [Group] = 1 AND Item = @i", "@v", seed(item - 1), "@i", item)
            Next
        End Try
    End Sub

End Class
