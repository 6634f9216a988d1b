' Lets a user choose, for each user group, which systems the group may use and which procedures it
' may run inside an allowed system, then saves the changes to cmnGroupPrivilages and logs them.
' One adapter and command load groups, systems, access-level definitions and privilege rows into
' DataTables. Each list box is paired with a DataTable whose rows follow the same order as its
' items, so a list index also indexes the table. System access is a privilege row for the group
' and system, and procedure access is a level added into hexadecimal words of that row's
' accessLevel string.
Partial Public Class frmGroupPrivilages
    ''' <summary>
    ''' Shares cm as its SelectCommand, so each Fill runs whatever text cm holds at that moment.
    ''' </summary>
    Dim da As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' dtAllowedSystems, dtDeniedSystems and the procedure tables below are clones whose rows
    ''' follow the item order of the matching list box. The move buttons rely on this to find a row
    ''' by its list index.
    ''' </summary>
    Dim dtGroups, dtSystems, dtPrivilages, dtAccessLevels, dtAllowedSystems As New DataTable
    Dim dtDeniedSystems, dtAllowedProcedures, dtDeniedProcedures As New DataTable
    ''' <summary>
    ''' Also runs the DELETE, UPDATE and INSERT statements in btnSave_Click, so its CommandText and
    ''' Parameters change over the form's life.
    ''' </summary>
    Dim cm As New SqlClient.SqlCommand
    Private clsSec As New Common.clsSecurity
    Private ClsL As New Utilities.clsLanguage
    Private Const FrmID As Short = 6
    ''' <summary>
    ''' Hold pending audit entries. Each row has Allowed (grant or deny) and Name, the text later
    ''' passed to AddLogFile; entries are written on save and dropped when the group changes.
    ''' </summary>
    Dim dtAccessLevelLog, dtsystemAccessLog As New DataTable
    ''' <summary>
    ''' Display name of the single selected allowed system, used in procedure log entries.
    ''' </summary>
    Dim systemName As String


    Public WriteOnly Property CurrentUser() As Common.clsSecurity
        Set(ByVal Value As Common.clsSecurity)
            CommonUser = Value
        End Set
    End Property
    ''' <summary>
    ''' User passed to AddLogFile on save; it is set only through CurrentUser.
    ''' </summary>
    Dim CommonUser As Common.clsSecurity

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmGroupPrivilages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The password is appended here, before the first Fill uses the connection.
        cnPririnor.ConnectionString += ";password=" & Common.clsCommon.SystemSettings.DataSourcePassword
        ' Captions are converted only when the setting is English; otherwise the designer text is
        ' kept.
        If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
            ClsL.CurrentLanguage = Common.clsCommon.SystemSettings.CurentLanguage
            ClsL.SystemNo = 20000
            ClsL.CurrentForm = FrmID
            ClsL.Convert(Me, False)
        End If
        ' Because cm becomes the adapter's SelectCommand, changing cm.CommandText decides what the
        ' next da.Fill loads. Fill opens and closes the connection itself.
        cm.Connection = cnPririnor
        da.SelectCommand = cm
        cm.CommandType = CommandType.Text
        cm.CommandText = "SELECT * FROM cmnUserGroups"
        da.Fill(dtGroups)
        FillTables()
        ' Two separate column pairs are needed because a DataColumn can belong to only one table.
        Dim AllowedCol As New DataColumn("Allowed", GetType(System.Boolean))
        Dim NameCol As New DataColumn("Name", GetType(System.String))
        Dim AllowedCol1 As New DataColumn("Allowed", GetType(System.Boolean))
        Dim NameCol1 As New DataColumn("Name", GetType(System.String))
        dtsystemAccessLog.Columns.Add(AllowedCol)
        dtsystemAccessLog.Columns.Add(NameCol)
        dtAccessLevelLog.Columns.Add(AllowedCol1)
        dtAccessLevelLog.Columns.Add(NameCol1)

        ' Groups are shown by GroupNameAr whatever the language, and SelectedValue gives the id
        ' used in every privilege query.
        cmbGroups.DataSource = dtGroups
        cmbGroups.DisplayMember = "GroupNameAr"
        cmbGroups.ValueMember = "id"
        ' The handler is called directly so the first group's systems are shown without waiting
        ' for a selection change.
        cmbGroups_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Splits all systems into denied and allowed for the group; a system is allowed exactly when
    ''' dtPrivilages holds a row for that group and system. The tables are reloaded first, so
    ''' unsaved privilege edits are discarded.
    ''' </summary>
    Private Sub FillSystemList(ByVal group As Integer)

        Dim ar As DataRow()
        Dim i As Integer
        FillTables()
        lstDeniedSystems.Items.Clear()
        lstAllowedSystems.Items.Clear()
        dtAllowedSystems = dtSystems.Clone
        dtDeniedSystems = dtSystems.Clone

        ' Row i goes into the matching clone and list together, which keeps the list index equal
        ' to the table row index. Column 1 is shown for Arabic and column 2 otherwise.
        For i = 0 To dtSystems.Rows.Count - 1
            ar = dtPrivilages.Select("Group = " & group & " AND system = " & dtSystems.Rows.Item(i).Item(0))
            If ar.Length = 0 Then
                dtDeniedSystems.ImportRow(dtSystems.Rows(i))
                If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                    lstDeniedSystems.Items.Add(dtSystems.Rows(i).Item(1))
                Else
                    lstDeniedSystems.Items.Add(dtSystems.Rows(i).Item(2))
                End If
            Else
                dtAllowedSystems.ImportRow(dtSystems.Rows(i))
                If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                    lstAllowedSystems.Items.Add(dtSystems.Rows(i).Item(1))
                Else : lstAllowedSystems.Items.Add(dtSystems.Rows(i).Item(2))
                End If

            End If
        Next
        ' The procedure lists are cleared because no allowed system is selected after the refill.
        lstDeniedProcedures.Items.Clear()
        lstAllowedProcedures.Items.Clear()


    End Sub

    ''' <summary>
    ''' Splits the access levels defined for one system into allowed and denied for the group.
    ''' clsSec.PassLevel decides each one from the group's accessLevel string, the level (column 3)
    ''' and its word (column 4).
    ''' </summary>
    Private Sub FillProcedureList(ByVal sys As Integer, ByVal group As Integer)
        lstDeniedProcedures.Items.Clear()
        lstAllowedProcedures.Items.Clear()
        dtAllowedProcedures = dtAccessLevels.Clone
        dtDeniedProcedures = dtAccessLevels.Clone
        Dim i As Integer = 0
        Dim accessLevel As String
        ' Column 2 is accessLevel. When the group has no row for this system, accessLevel stays
        ' Nothing and is passed as that to PassLevel.
        Dim ar As DataRow() = dtPrivilages.Select("group = " & group & " AND system = " & sys)
        If Not ar.Length = 0 Then
            accessLevel = ar(0).Item(2)
        End If

        ar = dtAccessLevels.Select("system = " & sys)
        ' As in FillSystemList, each row is imported in the same order its name is added, so the
        ' procedure lists index dtAllowedProcedures and dtDeniedProcedures directly.
        Do While i <= ar.Length - 1
            If clsSec.PassLevel(accessLevel, CDbl(ar(i).Item(3)), CInt(ar(i).Item(4))) Then
                If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                    lstAllowedProcedures.Items.Add(ar(i).Item(1))
                Else : lstAllowedProcedures.Items.Add(ar(i).Item(2))
                End If
                dtAllowedProcedures.ImportRow(ar(i))
            Else
                If Common.clsCommon.SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.Arabic Then
                    lstDeniedProcedures.Items.Add(ar(i).Item(1))
                Else : lstDeniedProcedures.Items.Add(ar(i).Item(2))
                End If

                dtDeniedProcedures.ImportRow(ar(i))
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Grants a level by adding it into one 8-hex-digit word of the group's accessLevel string for
    ''' the system. Word 1 is characters 1 to 8, word 2 is characters 9 to 16, and so on. Nothing
    ''' happens when the group has no row for the system.
    ''' </summary>
    Private Sub AddLevel(ByVal group As Integer, ByVal sys As Integer, ByVal word As Integer, ByVal level As Double)
        Dim value As Double
        Dim data As String
        Dim sResult As String
        Dim rArr As DataRow() = dtPrivilages.Select("group = " & group & " AND system = " & sys)

        If (rArr.Length > 0) Then
            ' A null accessLevel is read as empty, so the missing word counts as 0.
            data = IIf(rArr(0).Item(2) Is DBNull.Value, "", rArr(0).Item(2))
            sResult = Mid(data, word * 8 - 7, 8)
            If sResult <> "" Then
                value = Val(CDec("&H" & sResult))
            Else : value = 0
            End If
            ' Example: word 2 holds 0000000A (10) and level is 4, so value becomes 14, Hex gives
            ' E, and padding yields 0000000E.
            value = value + level
            sResult = Hex(value)
            sResult = New String("0", 8 - Len(sResult)) + sResult
            ' A string too short for the word is zero-filled to word * 8 characters before the
            ' chunk is written; for example, length 8 with word 2 grows to 16.
            If Len(data) < word * 8 Then
                data = data + New String("0", 8 * word - Len(data))
            End If

            ' The row's accessLevel is set from data after ReplaceString. Changing it marks the
            ' row Modified, which btnSave_Click turns into an UPDATE.
            clsSec.ReplaceString(data, word * 8 - 7, sResult)
            rArr(0).Item(2) = data
        End If

    End Sub

    ''' <summary>
    ''' Mirrors AddLevel but subtracts the level from the same word; for example, 0000000E minus 4
    ''' gives 0000000A.
    ''' </summary>
    Private Sub RemoveLevel(ByVal group As String, ByVal sys As Long, ByVal word As Long, ByVal level As Double)
        Dim value As Double
        Dim data As String
        Dim sResult As String

        Dim rArr As DataRow() = dtPrivilages.Select("group = " & group & " AND system = " & sys)

        If (rArr.Length > 0) Then
            data = rArr(0).Item(2)
            sResult = Mid(data, word * 8 - 7, 8)
            If sResult <> "" Then
                value = Val(CDec("&H" & sResult))
            Else : value = 0
            End If
            value = value - level
            sResult = Hex(value)
            sResult = New String("0", 8 - Len(sResult)) + sResult
            If Len(data) < word * 8 Then
                data = data + New String("0", 8 * word - Len(data))
            End If
            clsSec.ReplaceString(data, word * 8 - 7, sResult)
            rArr(0).Item(2) = data
        End If

    End Sub

    ''' <summary>
    ''' Grants each selected denied system by adding a privilege row with an empty accessLevel, so
    ''' no procedures start out allowed, and queues a grant log entry.
    ''' </summary>
    Private Sub btnAllowSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllowSystem.Click
        Dim AddRow As DataRow
        Dim i As Integer

        ' Runs from the last selected item down. Removing a higher index leaves the lower selected
        ' indices and SelectedItems positions unchanged, so index i stays valid.
        For i = lstDeniedSystems.SelectedItems.Count - 1 To 0 Step -1

            With dtPrivilages
                AddRow = .NewRow
                AddRow.Item(0) = cmbGroups.SelectedValue
                AddRow.Item(1) = dtDeniedSystems.Rows(lstDeniedSystems.SelectedIndices.Item(i)).Item(0)
                AddRow.Item(2) = ""

                .Rows.Add(AddRow)
            End With

            AddRow = dtsystemAccessLog.NewRow
            AddRow.Item("Allowed") = True
            AddRow.Item("Name") = "GroupName=" & cmbGroups.Text & "۞" & "System=" & lstDeniedSystems.SelectedItems.Item(i)
            dtsystemAccessLog.Rows.Add(AddRow)

            ' The row is moved before the list item is removed, because both are found through the
            ' selection that the removal changes.
            dtAllowedSystems.ImportRow(dtDeniedSystems.Rows(lstDeniedSystems.SelectedIndices.Item(i)))
            dtDeniedSystems.Rows.Remove(dtDeniedSystems.Rows(lstDeniedSystems.SelectedIndices.Item(i)))
            lstAllowedSystems.Items.Add(lstDeniedSystems.SelectedItems.Item(i))
            lstDeniedSystems.Items.Remove(lstDeniedSystems.SelectedItems.Item(i))

        Next
    End Sub

    ''' <summary>
    ''' Denies each selected allowed system by deleting the group's privilege row for it, which
    ''' drops all of its procedure levels too.
    ''' </summary>
    Private Sub btnDenySystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDenySystem.Click
        Dim rows As DataRow()
        Dim i As Integer
        Dim AddRow As DataRow

        For i = lstAllowedSystems.SelectedItems.Count - 1 To 0 Step -1
            With dtPrivilages
                rows = .Select("group =  " & cmbGroups.SelectedValue & " AND system = " & dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices.Item(i)).Item(0))
                ' Delete marks a loaded row Deleted for the save, while a row added since the last
                ' load is removed outright. Select skips deleted rows afterwards.
                If rows.Length > 0 Then rows(0).Delete()
            End With

            AddRow = dtsystemAccessLog.NewRow
            AddRow.Item("Allowed") = False
            AddRow.Item("Name") = "GroupName=" & cmbGroups.Text & "۞" & "System=" & lstAllowedSystems.SelectedItems.Item(i)
            dtsystemAccessLog.Rows.Add(AddRow)

            dtDeniedSystems.ImportRow(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices.Item(i)))
            dtAllowedSystems.Rows.Remove(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices.Item(i)))
            lstDeniedSystems.Items.Add(lstAllowedSystems.SelectedItems.Item(i))
            lstAllowedSystems.Items.Remove(lstAllowedSystems.SelectedItems.Item(i))

        Next
    End Sub

    Private Sub cmbGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroups.SelectedIndexChanged
        ' SelectedValue may not be the id yet, for example while the combo is still being bound,
        ' so such calls are ignored.
        If Not IsNumeric(cmbGroups.SelectedValue) Then Exit Sub
        FillSystemList(cmbGroups.SelectedValue)
        ' Pending log entries are dropped together with the unsaved edits that FillSystemList
        ' discarded.
        dtsystemAccessLog.Rows.Clear()
        dtAccessLevelLog.Rows.Clear()
        systemName = ""
    End Sub

    ''' <summary>
    ''' New tables replace the old references instead of being refilled, so Fill never merges fresh
    ''' rows into stale ones.
    ''' </summary>
    Private Sub FillTables()
        dtSystems = New DataTable
        dtAccessLevels = New DataTable
        dtPrivilages = New DataTable
        cm.CommandText = "SELECT * FROM cmnSystems"
        da.Fill(dtSystems)
        cm.CommandText = "SELECT * FROM cmnAccessLevels"
        da.Fill(dtAccessLevels)
        cm.CommandText = "SELECT * FROM cmnGroupPrivilages"
        da.Fill(dtPrivilages)
    End Sub

    ''' <summary>
    ''' Grants each selected denied procedure through AddLevel, using the first selected allowed
    ''' system. Procedures are listed only while exactly one allowed system is selected.
    ''' </summary>
    Private Sub btnAllowProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllowProcedure.Click
        Dim i As Integer
        Dim AddRow As DataRow
        For i = lstDeniedProcedures.SelectedItems.Count - 1 To 0 Step -1
            AddLevel(cmbGroups.SelectedValue, dtAllowedSystems.Rows.Item(lstAllowedSystems.SelectedIndices.Item(0)).Item(0), dtDeniedProcedures.Rows.Item(lstDeniedProcedures.SelectedIndices.Item(i)).Item(4), dtDeniedProcedures.Rows.Item(lstDeniedProcedures.SelectedIndices.Item(i)).Item(3))

            AddRow = dtAccessLevelLog.NewRow
            AddRow.Item("Allowed") = True
            AddRow.Item("Name") = "GroupName=" & cmbGroups.Text & "۞" & "System=" & systemName & "۞" & "Function=" & lstDeniedProcedures.SelectedItems.Item(i)
            dtAccessLevelLog.Rows.Add(AddRow)

            dtAllowedProcedures.ImportRow(dtDeniedProcedures.Rows(lstDeniedProcedures.SelectedIndices.Item(i)))
            dtDeniedProcedures.Rows.Remove(dtDeniedProcedures.Rows(lstDeniedProcedures.SelectedIndices.Item(i)))
            lstAllowedProcedures.Items.Add(lstDeniedProcedures.SelectedItems.Item(i))
            lstDeniedProcedures.Items.Remove(lstDeniedProcedures.SelectedItems.Item(i))

        Next
    End Sub

    ''' <summary>
    ''' Mirrors btnAllowProcedure_Click using RemoveLevel; the word is converted to Long to match
    ''' that parameter.
    ''' </summary>
    Private Sub btmDenyProcedure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btmDenyProcedure.Click
        Dim i As Integer
        Dim AddRow As DataRow
        For i = lstAllowedProcedures.SelectedItems.Count - 1 To 0 Step -1
            RemoveLevel(cmbGroups.SelectedValue, dtAllowedSystems.Rows.Item(lstAllowedSystems.SelectedIndices.Item(0)).Item(0), CLng(dtAllowedProcedures.Rows.Item(lstAllowedProcedures.SelectedIndices.Item(i)).Item(4)), dtAllowedProcedures.Rows.Item(lstAllowedProcedures.SelectedIndices.Item(i)).Item(3))

            AddRow = dtAccessLevelLog.NewRow
            AddRow.Item("Allowed") = False
            AddRow.Item("Name") = "GroupName=" & cmbGroups.Text & "۞" & "System=" & systemName & "۞" & "Function=" & lstAllowedProcedures.SelectedItems.Item(i)
            dtAccessLevelLog.Rows.Add(AddRow)

            dtDeniedProcedures.ImportRow(dtAllowedProcedures.Rows(lstAllowedProcedures.SelectedIndices.Item(i)))
            dtAllowedProcedures.Rows.Remove(dtAllowedProcedures.Rows(lstAllowedProcedures.SelectedIndices.Item(i)))
            lstDeniedProcedures.Items.Add(lstAllowedProcedures.SelectedItems.Item(i))
            lstAllowedProcedures.Items.Remove(lstAllowedProcedures.SelectedItems.Item(i))

        Next
    End Sub

    ''' <summary>
    ''' Procedures are shown only for a single selected allowed system. Selecting none or several,
    ''' including through chkAllowedSystems, clears both lists.
    ''' </summary>
    Private Sub lstAllowedSystems_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAllowedSystems.SelectedIndexChanged
        If Not lstAllowedSystems.SelectedItems.Count = 1 Then
            lstAllowedProcedures.Items.Clear()
            lstDeniedProcedures.Items.Clear()
            Exit Sub
        End If
        FillProcedureList(dtAllowedSystems.Rows(lstAllowedSystems.SelectedIndices.Item(0)).Item(0), cmbGroups.SelectedValue)
        systemName = lstAllowedSystems.SelectedItems.Item(0)

    End Sub

    ''' <summary>
    ''' Writes pending privilege changes as deletes, then updates, then inserts, accepts them, and
    ''' writes the queued log entries. Any exception is shown in a message box, and the connection
    ''' is closed in every case.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim sql As String
            Dim inserted, deleted, updated As New DataTable
            Dim dr As DataRow

            ' GetChanges returns Nothing when no row is in that state, which is why each block
            ' below checks for it.
            inserted = dtPrivilages.GetChanges(DataRowState.Added)
            deleted = dtPrivilages.GetChanges(DataRowState.Deleted)
            updated = dtPrivilages.GetChanges(DataRowState.Modified)
            cnPririnor.Open()
            If Not deleted Is Nothing Then
                sql = "DELETE FROM cmnGroupPrivilages WHERE [group] = @group AND system = @system"
                cm.CommandText = sql
                For Each dr In deleted.Rows
                    If dr.HasVersion(DataRowVersion.Original) Then
                        cm.Parameters.Clear()
                        ' Deleted rows expose only their Original values, so the keys are read
                        ' from that version.
                        cm.Parameters.Add(New SqlClient.SqlParameter("@group", dr("group", DataRowVersion.Original)))
                        cm.Parameters.Add(New SqlClient.SqlParameter("@system", dr("system", DataRowVersion.Original)))
                        cm.ExecuteNonQuery()
                    End If
                Next

            End If
            If Not updated Is Nothing Then
                sql = "UPDATE cmnGroupPrivilages SET accessLevel = @accessLevel WHERE [group] = @group AND system = @system"
                For Each dr In updated.Rows
                    cm.Parameters.Clear()
                    cm.CommandText = sql
                    cm.Parameters.Add(New SqlClient.SqlParameter("@group", dr.Item("group")))
                    cm.Parameters.Add(New SqlClient.SqlParameter("@system", dr.Item("system")))
                    cm.Parameters.Add(New SqlClient.SqlParameter("@accessLevel", dr.Item("accessLevel")))
                    cm.ExecuteNonQuery()
                Next

            End If
            If Not inserted Is Nothing Then

                ' The VALUES list names no columns, so it relies on the table's columns being
                ' group, system and accessLevel in that order.
                sql = "INSERT INTO cmnGroupPrivilages VALUES(@group, @system, @accessLevel)"
                cm.CommandText = sql
                For Each dr In inserted.Rows
                    cm.Parameters.Clear()
                    cm.Parameters.Add(New SqlClient.SqlParameter("@group", dr.Item("group")))
                    cm.Parameters.Add(New SqlClient.SqlParameter("@system", dr.Item("system")))
                    cm.Parameters.Add(New SqlClient.SqlParameter("@accessLevel", dr.Item("accessLevel")))
                    cm.ExecuteNonQuery()
                Next

            End If

            ' Accepting stops the same rows from being sent again on the next save. If a statement
            ' fails first, this line is skipped and the rows stay pending.
            dtPrivilages.AcceptChanges()

            ' The log entries use the same connection, which is still open at this point.
            clsSec.Connection = cnPririnor

            For Each dr In dtsystemAccessLog.Rows
                If dr("Allowed") Then
                    clsSec.AddLogFile(dr("Name"), "Grant Access to System for a Group", CommonUser, Nothing)
                Else
                    clsSec.AddLogFile(dr("Name"), "Deny Access to System for a Group", CommonUser, Nothing)
                End If
            Next
            For Each dr In dtAccessLevelLog.Rows
                If dr("Allowed") Then
                    clsSec.AddLogFile(dr("Name"), "Grant Access to Function for a Group", CommonUser, Nothing)
                Else
                    clsSec.AddLogFile(dr("Name"), "Deny Access to Function for a Group", CommonUser, Nothing)
                End If
            Next
            dtsystemAccessLog.Rows.Clear()
            dtAccessLevelLog.Rows.Clear()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cnPririnor.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Checking selects every item and unchecking clears the selection; the other three check boxes
    ''' do the same for their lists.
    ''' </summary>
    Private Sub chkDeniedSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeniedSystems.CheckedChanged
        Dim i As Integer
        For i = 0 To lstDeniedSystems.Items.Count - 1
            lstDeniedSystems.SetSelected(i, chkDeniedSystems.Checked)
        Next
    End Sub
    Private Sub chkDeniedProcedures_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDeniedProcedures.CheckedChanged
        Dim i As Integer
        For i = 0 To lstDeniedProcedures.Items.Count - 1
            lstDeniedProcedures.SetSelected(i, chkDeniedProcedures.Checked)
        Next
    End Sub
    Private Sub chkAllowedProcedures_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowedProcedures.CheckedChanged
        Dim i As Integer
        For i = 0 To lstAllowedProcedures.Items.Count - 1
            lstAllowedProcedures.SetSelected(i, chkAllowedProcedures.Checked)
        Next
    End Sub
    Private Sub chkAllowedSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowedSystems.CheckedChanged
        Dim i As Integer
        For i = 0 To lstAllowedSystems.Items.Count - 1
            lstAllowedSystems.SetSelected(i, chkAllowedSystems.Checked)
        Next
    End Sub
End Class
