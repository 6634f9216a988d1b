' Lets an administrator choose which systems each user may open and which functions the user may
' run inside an allowed system, then stores the result in cmnPrivilages and in the security log.
' Choosing a user reloads systems, access levels and privileges and splits the systems into
' allowed and denied lists. Choosing a single allowed system splits its active functions by
' testing the user's access-level string. Edits change only the in-memory dtPrivilages table and
' two log tables until Save runs the deletes, updates and inserts and then calls AcceptChanges. A
' group's privileges can also be copied over the user's rows in memory, replacing them.
Imports Common.clsCommon
Imports System.Data.SqlClient
Imports Utilities

Public Class frmPrivilages : Inherits Common.frmGeneralForm
    ''' <summary>
    ''' Shared adapter and command. The queries in Load, FillTables and the group checkbox set the
    ''' command text on cm and fill through da, and Save reuses cm for its statements, so the text
    ''' and parameters left on it belong to whichever step ran last.
    ''' </summary>
    Dim da As New SqlDataAdapter
    ''' <summary>
    ''' dtPrivilages holds one row per user and system the user may open, by position 0 user, 1
    ''' system, 2 access-level hex string, 3 active, 5 interface language. FillTables replaces
    ''' dtSystems, dtAccessLevels and dtPrivilages on each user change.
    ''' </summary>
    Dim dtUsers, dtGroups, dtSystems, dtPrivilages, dtAccessLevels As New DataTable
    ''' <summary>
    ''' Clones of dtSystems kept in the same order as the allowed and denied system lists, so a list
    ''' index picks the matching system row. Every move between lists must update both the table and
    ''' the list.
    ''' </summary>
    Dim dtAllowedSystems, dtDeniedSystems As New DataTable
    ''' <summary>
    ''' Clones of dtAccessLevels kept parallel to the two function lists in the same way as the
    ''' system tables.
    ''' </summary>
    Dim dtAllowedProcedures, dtDeniedProcedures As New DataTable
    Dim cm As New SqlCommand
    Dim clsSec As New Common.clsSecurity
    Dim ClsL As New clsLanguage
    ''' <summary>
    ''' Form number handed to the language converter along with SystemNo.
    ''' </summary>
    Const FrmID As Int16 = 2
    ''' <summary>
    ''' Queued log lines for function grants and denials, each with an Allowed flag and a Name text.
    ''' Save writes them, and a user or group change drops them.
    ''' </summary>
    Dim dtAccessLevelLog As New DataTable
    ''' <summary>
    ''' Queued log lines for system grants and denials, handled like the function queue.
    ''' </summary>
    Dim dtsystemAccessLog As New DataTable
    ''' <summary>
    ''' Caption of the single selected allowed system, used only in function log text.
    ''' </summary>
    Dim systemName As String
    ''' <summary>
    ''' Name of the group copied onto the user, or empty. A non-empty value makes Save write a group
    ''' log entry.
    ''' </summary>
    Dim GroupName As String
    Dim CommonUser As Common.clsSecurity

    ''' <summary>
    ''' Acting user. Its language lookup fills new privilege rows and it is passed to every log
    ''' entry, so it must be set before systems are allowed or Save runs.
    ''' </summary>
    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property

#Region "Procedures"

    Private Sub frmPrivilages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The password is appended before the first query, because the command and adapter below
        ' use this connection.
        cnPririnor.ConnectionString &= ";password=" & SystemSettings.DataSourcePassword
        If SystemSettings.CurentLanguage = clsLanguage.Language.English Then
            ClsL.CurrentLanguage = SystemSettings.CurentLanguage
            ClsL.SystemNo = 20000
            ClsL.CurrentForm = FrmID
            ClsL.Convert(Me, False)
        End If
        cm.Connection = cnPririnor
        da.SelectCommand = cm
        cm.CommandType = CommandType.Text
        cm.CommandText = "SELECT * FROM cmnUsers"
        da.Fill(dtUsers)
        FillTables()
        ' Each log table gets its own DataColumn objects, because a column can belong to only one
        ' DataTable.
        Dim Allowed As New DataColumn("Allowed", GetType(Boolean))
        Dim Name As New DataColumn("Name", GetType(String))
        Dim C1 As New DataColumn("Allowed", GetType(Boolean))
        Dim C2 As New DataColumn("Name", GetType(String))
        dtsystemAccessLog.Columns.Add(Allowed)
        dtsystemAccessLog.Columns.Add(Name)
        dtAccessLevelLog.Columns.Add(C1)
        dtAccessLevelLog.Columns.Add(C2)
        cmbUsers.DataSource = dtUsers
        cmbUsers.DisplayMember = "userId"
        cmbUsers.ValueMember = "id"
        ' Binding can raise the change event while SelectedValue is not yet numeric, and the
        ' handler then exits. It is called once more here so the lists are filled for the first
        ' user.
        cmbUsers_SelectedIndexChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Reloads every table, so unsaved edits in dtPrivilages are lost. It then puts each system in
    ''' the allowed list when the user has a privilege row for it and in the denied list otherwise.
    ''' Allowed items are checked from the row's active column, and columns 1 and 2 of a system give
    ''' its Arabic and English captions. The function lists are emptied because no system is
    ''' selected afterwards.
    ''' </summary>
    Private Sub FillSystemList(ByVal user As Int32)
        FillTables()
        lstDeniedSystems.Items.Clear()
        lstAllowedSystems.Items.Clear()
        dtAllowedSystems = dtSystems.Clone()
        dtDeniedSystems = dtSystems.Clone()
        For i As Int32 = 0 To dtSystems.Rows.Count - 1
            ' The system id is column 0. The filter is built as text, e.g. user 7 and system 3
            ' give "user = 7 AND system = 3".
            Dim rows As DataRow() = dtPrivilages.Select("user = " & CStr(user) & " AND system = " & dtSystems.Rows(i)(0))
            If rows.Length = 0 Then
                dtDeniedSystems.ImportRow(dtSystems.Rows(i))
                If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
                    lstDeniedSystems.Items.Add(dtSystems.Rows(i)(1))
                Else
                    lstDeniedSystems.Items.Add(dtSystems.Rows(i)(2))
                End If
            Else
                dtAllowedSystems.ImportRow(dtSystems.Rows(i))
                If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
                    lstAllowedSystems.Items.Add(dtSystems.Rows(i)(1), rows(0)(3))
                Else
                    lstAllowedSystems.Items.Add(dtSystems.Rows(i)(2), rows(0)(3))
                End If

            End If
        Next
        lstDeniedProcedures.Items.Clear()
        lstAllowedProcedures.Items.Clear()
    End Sub
    ''' <summary>
    ''' Lists the active functions of system sys as allowed or denied. For each one it hands the
    ''' user's access-level string, the function's level (column 3) and its word number (column 4)
    ''' to clsSec.PassLevel. Inactive functions appear in neither list. Each list item is added with
    ''' its row in the matching clone table, keeping list index and table row in step.
    ''' </summary>
    Private Sub FillProcedureList(ByVal sys As Int32, ByVal user As Int32)
        lstDeniedProcedures.Items.Clear()
        lstAllowedProcedures.Items.Clear()
        dtAllowedProcedures = dtAccessLevels.Clone()
        dtDeniedProcedures = dtAccessLevels.Clone()
        Dim accesslevel As String
        Dim UserPrivilage As DataRow() = dtPrivilages.Select("user = " & CStr(user) & " AND system = " & CStr(sys))
        ' With no privilege row for this system, accesslevel stays Nothing when it reaches
        ' PassLevel. The callers pass only allowed systems.
        If UserPrivilage.Length <> 0 Then
            accesslevel = UserPrivilage(0)(2)
        End If

        Dim Procedures As DataRow() = dtAccessLevels.Select("system = " & CStr(sys))
        For i As Int32 = 0 To Procedures.Length - 1
            If CBool(Procedures(i)("Active")) Then
                If clsSec.PassLevel(accesslevel, CDbl(Procedures(i)(3)), CInt(Procedures(i)(4))) Then
                    If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
                        lstAllowedProcedures.Items.Add(Procedures(i)(1))
                    Else
                        lstAllowedProcedures.Items.Add(Procedures(i)(2))
                    End If
                    dtAllowedProcedures.ImportRow(Procedures(i))
                Else
                    If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
                        lstDeniedProcedures.Items.Add(Procedures(i)(1))
                    Else
                        lstDeniedProcedures.Items.Add(Procedures(i)(2))
                    End If
                    dtDeniedProcedures.ImportRow(Procedures(i))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds level to one 8-digit hex word of the user's access-level string for sys. Word 1 is
    ''' characters 1 to 8, word 2 is characters 9 to 16, and so on. Example: word 2, level 4, string
    ''' "0000000100000002": characters 9 to 16 read as 2, become 6, and "00000006" is written at
    ''' position 9. Nothing happens when the user has no row for sys.
    ''' </summary>
    Private Sub AddLevel(ByVal user As Int32, ByVal sys As Int32, ByVal word As Int32, ByVal level As Double)
        Dim hlevel As Double
        Dim Str As String
        Dim acl As String
        Dim rows As DataRow() = dtPrivilages.Select("user = " & CStr(user) & " AND system = " & CStr(sys))
        If rows.Length > 0 Then
            ' A null access level is read as an empty string, which gives a word value of 0.
            acl = CStr(IIf(rows(0)(2) Is DBNull.Value, "", rows(0)(2)))
            Str = Mid(acl, (word * 8) - 7, 8)
            If Str <> "" Then
                hlevel = Val("&H" & Str)
            Else
                hlevel = 0
            End If
            hlevel = hlevel + level
            Str = Hex(hlevel)
            ' Left-pads with zeros to 8 digits, e.g. 6 becomes "00000006".
            Str = New String("0", 8 - Len(Str)) & Str

            ' A string shorter than the word is padded with zeros so the write position exists.
            ' For example, an empty string with word 1 becomes eight zeros.
            If Len(acl) < word * 8 Then
                acl &= New String("0", (8 * word) - Len(acl))
            End If

            clsSec.ReplaceString(acl, (word * 8) - 7, Str)
            ' The string as left by ReplaceString goes back into column 2. That marks a loaded row
            ' Modified for Save's UPDATE, while an added row stays Added.
            rows(0)(2) = acl
        End If
    End Sub
    ''' <summary>
    ''' Works like AddLevel but subtracts level from the chosen hex word. For example, word 1
    ''' holding "00000006" minus 4 becomes "00000002". The user id arrives as text and goes into the
    ''' filter as it is.
    ''' </summary>
    Private Sub RemoveLevel(ByVal user As String, ByVal sys As Long, ByVal word As Long, ByVal level As Double)
        Dim levelTemp As Double
        Dim Str As String
        Dim acl As String
        Dim rows As DataRow() = dtPrivilages.Select("user = " & user & " AND system = " & CStr(sys))
        If rows.Length > 0 Then
            acl = CStr(rows(0)(2))
            Str = Mid(acl, (word * 8) - 7, 8)

            If Str <> "" Then
                levelTemp = Val("&H" & Str)
            Else
                levelTemp = 0
            End If
            levelTemp = levelTemp - level
            
            Str = Hex(levelTemp)
            Str = New String("0", 8 - Len(Str)) & Str
            If Len(acl) < word * 8 Then
                acl &= New String("0", (8 * word) - Len(acl))
            End If
            clsSec.ReplaceString(acl, (word * 8) - 7, Str)
            rows(0)(2) = acl
        End If
    End Sub
    ''' <summary>
    ''' Gives the user each selected denied system by adding a privilege row with an empty access
    ''' level, active 1 and the language that CommonUser reports for this user. Column 4 is not set.
    ''' Walking the selection from last to first keeps the remaining selected indices valid while
    ''' items are removed.
    ''' </summary>
    Private Sub btnAllowSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllowSystem.Click
        For i As Int32 = lstDeniedSystems.SelectedItems.Count - 1 To 0 Step -1
            With dtPrivilages
                Dim row As DataRow = .NewRow()
                row(0) = cmbUsers.SelectedValue
                ' The list index picks the system row from dtDeniedSystems, which holds the same
                ' order.
                row(1) = dtDeniedSystems.Rows(lstDeniedSystems.SelectedIndices(i))(0)
                row(2) = ""
                row(3) = 1
                row(5) = CommonUser.GetUserInterfaceLanguage(CInt(cmbUsers.SelectedValue))
                .Rows.Add(row)
            End With
            Dim rr As DataRow = dtsystemAccessLog.NewRow
            rr("Allowed") = True
            rr("Name") = "UserName=" & cmbUsers.Text & "۞" & "System=" & lstDeniedSystems.SelectedItems(i)
            dtsystemAccessLog.Rows.Add(rr)
            dtAllowedSystems.ImportRow(dtDeniedSystems.Rows(lstDeniedSystems.SelectedIndices(i)))
            dtDeniedSystems.Rows.Remove(dtDeniedSystems.Rows(lstDeniedSystems.SelectedIndices(i)))
            ' The moved item starts checked, matching the active value of 1.
            lstAllowedSystems.Items.Add(lstDeniedSystems.SelectedItems(i), True)
            lstDeniedSystems.Items.Remove(lstDeniedSystems.SelectedItems(i))
        Next
    End Sub
    ''' <summary>
    ''' Removes the privilege row of each selected allowed system. Delete marks a loaded row so Save
    ''' issues a DELETE, but a row added since the last load or save is dropped at once. Allowing
    ''' and then denying a system before saving therefore sends nothing, though both log lines
    ''' remain.
    ''' </summary>
    Private Sub btnDenySystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDenySystem.Click
        For i As Int32 = lstAllowedSystems.SelectedItems.Count - 1 To 0 Step -1
            With dtPrivilages
                Dim rows As DataRow() = .Select("user =  " & cmbUsers.SelectedValue & " AND system = " & dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices(i))(0))
                If rows.Length > 0 Then
                    rows(0).Delete()
                End If
            End With
            Dim rr As DataRow = dtsystemAccessLog.NewRow
            rr("Allowed") = False
            rr("Name") = "UserName=" & cmbUsers.Text & "۞" & "System=" & lstAllowedSystems.SelectedItems(i)
            dtsystemAccessLog.Rows.Add(rr)
            dtDeniedSystems.ImportRow(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices(i)))
            dtAllowedSystems.Rows.Remove(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices(i)))
            lstDeniedSystems.Items.Add(lstAllowedSystems.SelectedItems(i))
            lstAllowedSystems.Items.Remove(lstAllowedSystems.SelectedItems(i))
        Next
    End Sub
    ''' <summary>
    ''' Exits while the bound value is not numeric. Otherwise it shows the user's full name in the
    ''' current language and rebuilds the lists from a fresh reload, so pending privilege edits and
    ''' log lines are discarded together.
    ''' </summary>
    Private Sub cmbUsers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUsers.SelectedIndexChanged
        If Not IsNumeric(cmbUsers.SelectedValue) Then Exit Sub
        If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
            lblUserName.Text = dtUsers.Rows(cmbUsers.SelectedIndex)("fullNameAr")
        Else
            lblUserName.Text = dtUsers.Rows(cmbUsers.SelectedIndex)("fullNameEn")
        End If
        FillSystemList(CInt(cmbUsers.SelectedValue))
        dtsystemAccessLog.Rows.Clear()
        dtAccessLevelLog.Rows.Clear()
        systemName = ""
        GroupName = ""
    End Sub
    ''' <summary>
    ''' Replaces the three tables with new ones rather than refilling them, so earlier rows,
    ''' including unsaved changes, are not kept beside the reloaded ones.
    ''' </summary>
    Private Sub FillTables()
        dtSystems = New DataTable
        dtAccessLevels = New DataTable()
        dtPrivilages = New DataTable
        cm.CommandText = "SELECT * FROM cmnSystems"
        da.Fill(dtSystems)
        cm.CommandText = "SELECT * FROM cmnAccessLevels"
        da.Fill(dtAccessLevels)
        cm.CommandText = "SELECT * FROM cmnPrivilages"
        da.Fill(dtPrivilages)
    End Sub
    ''' <summary>
    ''' Grants each selected denied function by adding its level (column 3) into its word (column 4)
    ''' for the selected allowed system. The function lists are filled only when exactly one system
    ''' is selected, so index 0 is that system.
    ''' </summary>
    Private Sub btnAllowProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllowProcedure.Click
        For i As Int32 = lstDeniedProcedures.SelectedItems.Count - 1 To 0 Step -1
            AddLevel(CInt(cmbUsers.SelectedValue), CInt(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices(0))(0)), CInt(dtDeniedProcedures.Rows(lstDeniedProcedures.SelectedIndices(i))(4)), CDbl(dtDeniedProcedures.Rows(lstDeniedProcedures.SelectedIndices(i))(3)))
            Dim rr As DataRow = dtAccessLevelLog.NewRow
            rr("Allowed") = True
            rr("Name") = "UserName=" & cmbUsers.Text & "۞" & "System=" & systemName & "۞" & "Function=" & lstDeniedProcedures.SelectedItems(i)
            dtAccessLevelLog.Rows.Add(rr)
            ' Table and list move in the same step to keep their indexes parallel. The loop runs
            ' backwards for the same reason as in the system buttons.
            dtAllowedProcedures.ImportRow(dtDeniedProcedures.Rows(lstDeniedProcedures.SelectedIndices(i)))
            dtDeniedProcedures.Rows.Remove(dtDeniedProcedures.Rows(lstDeniedProcedures.SelectedIndices(i)))
            lstAllowedProcedures.Items.Add(lstDeniedProcedures.SelectedItems(i))
            lstDeniedProcedures.Items.Remove(lstDeniedProcedures.SelectedItems(i))
        Next
    End Sub
    ''' <summary>
    ''' Revokes each selected allowed function by subtracting its level from its word, the reverse
    ''' of the grant above.
    ''' </summary>
    Private Sub btmDenyProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmDenyProcedure.Click
        For i As Int32 = lstAllowedProcedures.SelectedItems.Count - 1 To 0 Step -1
            RemoveLevel(CStr(cmbUsers.SelectedValue), CLng(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices(0))(0)), CLng(dtAllowedProcedures.Rows(lstAllowedProcedures.SelectedIndices(i))(4)), CDbl(dtAllowedProcedures.Rows(lstAllowedProcedures.SelectedIndices(i))(3)))
            Dim rr As DataRow = dtAccessLevelLog.NewRow
            rr("Allowed") = False
            rr("Name") = "UserName=" & cmbUsers.Text & "۞" & "System=" & systemName & "۞" & "Function=" & lstAllowedProcedures.SelectedItems(i)
            dtAccessLevelLog.Rows.Add(rr)
            dtDeniedProcedures.ImportRow(dtAllowedProcedures.Rows(lstAllowedProcedures.SelectedIndices(i)))
            dtAllowedProcedures.Rows.Remove(dtAllowedProcedures.Rows(lstAllowedProcedures.SelectedIndices(i)))
            lstDeniedProcedures.Items.Add(lstAllowedProcedures.SelectedItems(i))
            lstAllowedProcedures.Items.Remove(lstAllowedProcedures.SelectedItems(i))
        Next
    End Sub
    Private Sub lstAllowedSystems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAllowedSystems.SelectedIndexChanged
        ' Function lists are shown only for a single selected system and emptied for none or
        ' several. systemName keeps that caption for the log text.
        If lstAllowedSystems.SelectedItems.Count <> 1 Then
            lstAllowedProcedures.Items.Clear()
            lstDeniedProcedures.Items.Clear()
        Else
            FillProcedureList(CInt(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices(0))(0)), CInt(cmbUsers.SelectedValue))
            systemName = lstAllowedSystems.SelectedItems(0)
        End If
    End Sub
    ''' <summary>
    ''' Writes pending changes of dtPrivilages to cmnPrivilages on one open connection: deletes,
    ''' then updates, then inserts. With that order, rows a group copy deletes and adds again for
    ''' the same system are removed before their new versions go in. Then it writes the queued
    ''' system and function log lines and any group copy through clsSec, clears the queues and
    ''' accepts the changes. An exception shows its message, and the connection is closed in every
    ''' case.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim row As DataRow, cmd As String
        Dim updatedRecords, deletedRecords, addedRecords As New DataTable
        Try
            ' GetChanges returns Nothing when there are no rows in the given state, so each block
            ' below is guarded.
            addedRecords = dtPrivilages.GetChanges(DataRowState.Added)
            deletedRecords = dtPrivilages.GetChanges(DataRowState.Deleted)
            updatedRecords = dtPrivilages.GetChanges(DataRowState.Modified)
            cnPririnor.Open()
            If Not deletedRecords Is Nothing Then
                cmd = "DELETE FROM cmnPrivilages WHERE [user] = @user AND system = @system"
                cm.CommandText = cmd
                For Each row In deletedRecords.Rows
                    ' Values of a deleted row can be read only through its Original version;
                    ' reading the current version throws.
                    If row.HasVersion(DataRowVersion.Original) Then
                        cm.Parameters.Clear()
                        cm.Parameters.Add(New SqlParameter("@user", row("user", DataRowVersion.Original)))
                        cm.Parameters.Add(New SqlParameter("@system", row("system", DataRowVersion.Original)))
                        cm.ExecuteNonQuery()
                    End If
                Next

            End If
            If Not updatedRecords Is Nothing Then
                ' This form never edits the key columns, so the current user and system locate the
                ' stored row.
                cmd = "UPDATE cmnPrivilages SET accessLevel = @accessLevel, active = @active, expiryDate = @expiryDate," & _
                      " interfaceLanguage = @interfaceLanguage " & _
                      "WHERE [user] = @user AND system = @system"
                For Each row In updatedRecords.Rows()
                    cm.Parameters.Clear()
                    cm.CommandText = cmd
                    With row
                        cm.Parameters.Add(New SqlParameter("@user", row("user")))
                        cm.Parameters.Add(New SqlParameter("@system", row("system")))
                        cm.Parameters.Add(New SqlParameter("@accessLevel", row("accessLevel")))
                        cm.Parameters.Add(New SqlParameter("@active", row("active")))
                        cm.Parameters.Add(New SqlParameter("@expiryDate", row("expiryDate")))
                        cm.Parameters.Add(New SqlParameter("@interfaceLanguage", row("interfaceLanguage")))
                    End With
                    cm.ExecuteNonQuery()
                Next
            End If
            If Not addedRecords Is Nothing Then
                ' Values are given by position, so their order must follow the table's column
                ' order.
                cmd = "INSERT INTO cmnPrivilages VALUES(@user, @system, @accessLevel, @active, @expiryDate, @interfaceLanguage)"
                cm.CommandText = cmd
                For Each row In addedRecords.Rows()
                    cm.Parameters.Clear()
                    With row
                        cm.Parameters.Add(New SqlParameter("@user", row("user")))
                        cm.Parameters.Add(New SqlParameter("@system", row("system")))
                        cm.Parameters.Add(New SqlParameter("@accessLevel", row("accessLevel")))
                        cm.Parameters.Add(New SqlParameter("@active", row("active")))
                        cm.Parameters.Add(New SqlParameter("@expiryDate", row("expiryDate")))
                        cm.Parameters.Add(New SqlParameter("@interfaceLanguage", row("interfaceLanguage")))
                    End With
                    cm.ExecuteNonQuery()
                Next

            End If


            ' clsSec logs through the same connection, which is still open here.
            clsSec.Connection() = cnPririnor
            If GroupName <> "" Then
                clsSec.AddLogFile("UserName=" & cmbUsers.Text & "۞" & "GroupName=" & GroupName, "Add User to Group", CommonUser, Nothing)
            End If
            For Each row In dtsystemAccessLog.Rows
                If CBool(row("Allowed")) = True Then
                    clsSec.AddLogFile(row("Name"), "Grant Access to System for a User", CommonUser, Nothing)
                Else
                    clsSec.AddLogFile(row("Name"), "Deny Access to System for a User", CommonUser, Nothing)
                End If
            Next
            For Each row In dtAccessLevelLog.Rows
                If CBool(row("Allowed")) = True Then
                    clsSec.AddLogFile(row("Name"), "Grant Access to Function for a User", CommonUser, Nothing)
                Else
                    clsSec.AddLogFile(row("Name"), "Deny Access to Function for a User", CommonUser, Nothing)
                End If
            Next
            dtsystemAccessLog.Rows.Clear()
            dtAccessLevelLog.Rows.Clear()
            GroupName = ""
            ' The edits count as saved only now; after an error they stay pending for another Save.
            dtPrivilages.AcceptChanges()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cnPririnor.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes the new check state of an allowed system into the active column of its privilege row.
    ''' The row is found through dtAllowedSystems at the same index, and CheckState has Checked as 1
    ''' and Unchecked as 0.
    ''' </summary>
    Private Sub lstAllowedSystems_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstAllowedSystems.ItemCheck
        Dim row As DataRow() = dtPrivilages.Select("user = " & cmbUsers.SelectedValue & " AND system = " & dtAllowedSystems.Rows(e.Index)(0))
        If row.Length > 0 Then
            row(0)(3) = e.NewValue
        End If
    End Sub
    ''' <summary>
    ''' Selects or clears every denied system at once, ready for the allow button.
    ''' </summary>
    Private Sub chkDeniedSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeniedSystems.CheckedChanged
        For i As Int32 = 0 To lstDeniedSystems.Items.Count - 1
            lstDeniedSystems.SetSelected(i, (chkDeniedSystems.Checked))
        Next
    End Sub
    ''' <summary>
    ''' Selects or clears every denied function at once.
    ''' </summary>
    Private Sub chkDeniedProcedures_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeniedProcedures.CheckedChanged
        For i As Int32 = 0 To lstDeniedProcedures.Items.Count - 1
            lstDeniedProcedures.SetSelected(i, (chkDeniedProcedures.Checked))
        Next
    End Sub
    ''' <summary>
    ''' Selects or clears every allowed function at once.
    ''' </summary>
    Private Sub chkAllowedProcedures_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowedProcedures.CheckedChanged
        For i As Int32 = 0 To lstAllowedProcedures.Items.Count - 1
            lstAllowedProcedures.SetSelected(i, (chkAllowedProcedures.Checked))
        Next
    End Sub
    ''' <summary>
    ''' Copies the chosen group's privileges onto the current user in memory. The user's rows are
    ''' deleted and one row per group system is added with the group's access level, active 1 and
    ''' language 0. The system lists are then rebuilt without reloading, because FillTables would
    ''' discard these pending rows.
    ''' </summary>
    Private Sub cmbGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroups.SelectedIndexChanged
        If Not IsNumeric(cmbGroups.SelectedValue) Then Exit Sub
        Dim row, row1 As DataRow
        Dim tb As New DataTable
        clsSec.Connection = cnPririnor
        tb = clsSec.GetGroupPrivilages(CInt(cmbGroups.SelectedValue))
        Dim rws As DataRow() = dtPrivilages.Select("user =  " & cmbUsers.SelectedValue)
        For Each row In rws
            row.Delete()
        Next
        For Each row In tb.Rows
            row1 = dtPrivilages.NewRow
            row1("user") = cmbUsers.SelectedValue
            row1("system") = row("system")
            row1("accessLevel") = row("accessLevel")
            row1("active") = 1
            row1("interfaceLanguage") = 0
            dtPrivilages.Rows.Add(row1)
        Next
        lstDeniedSystems.Items.Clear()
        lstAllowedSystems.Items.Clear()
        dtAllowedSystems = dtSystems.Clone()
        dtDeniedSystems = dtSystems.Clone()
        For i As Int32 = 0 To dtSystems.Rows.Count - 1
            ' Select skips deleted rows, so only the copied rows are found here.
            Dim rows As DataRow() = dtPrivilages.Select("user = " & cmbUsers.SelectedValue & " AND system = " & dtSystems.Rows(i)(0))
            If rows.Length = 0 Then
                dtDeniedSystems.ImportRow(dtSystems.Rows(i))
                lstDeniedSystems.Items.Add(dtSystems.Rows(i)(IIf(SystemSettings.CurentLanguage = clsLanguage.Language.Arabic, 1, 2)))
            Else
                dtAllowedSystems.ImportRow(dtSystems.Rows(i))
                lstAllowedSystems.Items.Add(dtSystems.Rows(i)(IIf(SystemSettings.CurentLanguage = clsLanguage.Language.Arabic, 1, 2)), rows(0)(3))
            End If
        Next
        lstDeniedProcedures.Items.Clear()
        lstAllowedProcedures.Items.Clear()
        ' Earlier per-item log lines are dropped, and Save logs the copy as one group entry.
        GroupName = cmbGroups.Text
        dtsystemAccessLog.Rows.Clear()
        dtAccessLevelLog.Rows.Clear()
        systemName = ""
    End Sub
    Private Sub chkUserGroups_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUserGroups.CheckedChanged
        ' The combo stays bound to dtGroups, so clearing it empties the group list when the box is
        ' unchecked. Filling the bound list again moves it to the first group, which is no choice
        ' of the user, so the copy handler is detached meanwhile.
        RemoveHandler cmbGroups.SelectedIndexChanged, AddressOf cmbGroups_SelectedIndexChanged
        dtGroups.Clear()
        If chkUserGroups.Checked Then
            cm.CommandText = "SELECT * FROM cmnUserGroups"
            da.Fill(dtGroups)
            cmbGroups.DataSource = dtGroups
            If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then
                cmbGroups.DisplayMember = "GroupNameAr"
            Else
                cmbGroups.DisplayMember = "GroupNameEn"
            End If
            cmbGroups.ValueMember = "id"
            ' No group stands chosen until the user picks one, so that picking the first copies it.
            cmbGroups.SelectedIndex = -1
        End If
        AddHandler cmbGroups.SelectedIndexChanged, AddressOf cmbGroups_SelectedIndexChanged
    End Sub
#End Region

    ''' <summary>
    ''' Opens a browser listing every active function with its system name, using Arabic or English
    ''' captions by the current language, through one browser item on this form's connection.
    ''' </summary>
    Private Sub btnB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnB.Click
        Try
            Dim bb As New Common.clsBrowserItems
            Dim br As New Common.frmBrowser
            Dim bItems() As Common.clsBrowserItems
            ' Widths of the two browser columns, in order.
            Dim Width() As Int32 = {250, 100}
            Dim CmboName As String = ""
            If SystemSettings.CurentLanguage = clsLanguage.Language.Arabic Then

                bb.BrowserDataSource = "SELECT cmnAccessLevels.procedureNameAr AS [الصلاحية], cmnSystems.systemNameAr AS [النظام]" & _
                         " FROM cmnSystems INNER JOIN cmnAccessLevels ON cmnSystems.systemNo = cmnAccessLevels.system " & _
                         "WHERE (cmnAccessLevels.Active = 1)"
            Else
                bb.BrowserDataSource = "SELECT cmnAccessLevels.procedureNameEn AS [Privilage], cmnSystems.systemNameEn AS [System]" & _
                         " FROM cmnSystems INNER JOIN cmnAccessLevels ON cmnSystems.systemNo = cmnAccessLevels.system " & _
                         "WHERE (cmnAccessLevels.Active = 1)"
            End If
            bb.BrowserColumnsWidth = Width
            bb.ComboItem = CmboName
            ReDim bItems(0)
            bItems(0) = bb
            br.Connection = cnPririnor
            br.BrowserItems = bItems
            Dim row As DataRow
            row = br.Browse()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        
    End Sub
End Class
