''' <summary>
''' Drives the user groups screen through a full cycle: New and Save insert a group found by its
''' English name, a second Save updates that same id, and Delete removes it.
''' </summary>
<TestFixture> Public Class UserGroupsTests

    <Test> Public Sub MaintainUserGroups()
        Dim frm As Form = Screen.Open("frmUserGroups")
        Tool(frm, "New")
        Control(Of TextBox)(frm, "txtBankNameAr").Text = "مراجعون"
        Control(Of TextBox)(frm, "txtBankNamEn").Text = "Auditors"
        Tool(frm, "Save")
        Dim id As Integer = Scalar("SELECT id FROM cmnUserGroups WHERE GroupNameEn = @n", "@n", "Auditors")

        Control(Of TextBox)(frm, "txtBankNamEn").Text = "Reviewers"
        Tool(frm, "Save")
        Assert.AreEqual("Reviewers", Scalar("SELECT GroupNameEn FROM cmnUserGroups WHERE id = @id", "@id", id))

        ' Queued before the click, since Delete waits in its modal confirmation until the timer
        ' answers Yes.
        Answers.Enqueue(DialogResult.Yes)
        Tool(frm, "Delete")
        Assert.AreEqual(0, Query("SELECT id FROM cmnUserGroups WHERE id = @id", "@id", id).Rows.Count)
        Assert.AreEqual(1, Messages.Count, "only the question before deleting")
        frm.Close()
    End Sub

End Class
