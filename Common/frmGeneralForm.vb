''' <summary>
''' Base of the screens.
''' </summary>
Public Class frmGeneralForm
    Inherits System.Windows.Forms.Form

    Private lists As New List(Of ListControl)
    Private held As New Dictionary(Of ListControl, [Delegate])
    Private rebinding As New List(Of ListControl)
    Private followed As New List(Of ListControl)

    ''' <summary>
    ''' Four things Mono's Windows Forms do otherwise than the screens expect are set right before
    ''' the screen is shown:
    ''' - its list controls bind a combo whose DataSource is a DataSet to the DataSet itself and
    '''   ignore the table part of a "table.column" member, so they would list nothing: such a combo
    '''   is pointed at the table and the bare column names, now and whenever the screen changes
    '''   its members; and when its list, or the DataTable a combo is bound to, is filled anew it
    '''   may leave no item selected while the list stands on a row, so the selection follows the
    '''   list again;
    ''' - its DateTimePicker reads a bound Text only in the picker's own format, so a date bound to
    '''   Text is formatted that way;
    ''' - its DataGrid fails when the focus leaves it while it has no data source, so a grid the
    '''   screen binds only later shows an empty table until then;
    ''' - its Button of the standard style draws no caption whose line does not fit inside the
    '''   button's inner edges (4 px on each side), so such a button takes the system style, which
    '''   draws it.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        PrepareControls(Me)
        Hold(lists)
        Try
            For Each list As ListControl In lists
                AddHandler list.DisplayMemberChanged, AddressOf ListMembersChanged
                AddHandler list.ValueMemberChanged, AddressOf ListMembersChanged
                ListMembersChanged(list, EventArgs.Empty)
            Next
        Finally
            Release()
        End Try
        MyBase.OnCreateControl()
    End Sub

    Private Sub PrepareControls(ByVal parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is ListControl Then
                lists.Add(CType(c, ListControl))
            ElseIf TypeOf c Is DateTimePicker AndAlso c.DataBindings("Text") IsNot Nothing Then
                c.DataBindings("Text").FormattingEnabled = True
                c.DataBindings("Text").FormatString = If(CType(c, DateTimePicker).Format = DateTimePickerFormat.Custom, CType(c, DateTimePicker).CustomFormat, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            ElseIf TypeOf c Is DataGrid AndAlso CType(c, DataGrid).DataSource Is Nothing Then
                CType(c, DataGrid).DataSource = New DataTable
            ElseIf TypeOf c Is Button AndAlso CType(c, Button).FlatStyle = FlatStyle.Standard AndAlso c.Height - 8 < TextRenderer.MeasureText(c.Text, c.Font).Height Then
                CType(c, Button).FlatStyle = FlatStyle.System
            End If
            PrepareControls(c)
        Next
    End Sub

    Private Sub ListMembersChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim list As ListControl = CType(sender, ListControl)
        Dim table As DataTable = TryCast(list.DataSource, DataTable)
        If TypeOf list.DataSource Is DataSet AndAlso list.DisplayMember.Contains(".") Then
            table = CType(list.DataSource, DataSet).Tables(list.DisplayMember.Split("."c)(0))
        End If
        If table Is Nothing OrElse rebinding.Contains(list) Then Return
        If Not followed.Contains(list) Then
            followed.Add(list)
            Dim cm As CurrencyManager = CType(BindingContext(table), CurrencyManager)
            AddHandler cm.ListChanged, Sub() FollowList(list, cm)
        End If
        Dim prefix As String = table.TableName & "."
        Dim display As String = list.DisplayMember, value As String = list.ValueMember
        If list.DataSource Is table AndAlso Not display.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) _
            AndAlso Not value.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then Return
        If display.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then display = display.Substring(prefix.Length)
        If value.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then value = value.Substring(prefix.Length)
        Dim own As Boolean = held.Count = 0
        If own Then Hold(New ListControl() {list})
        Try
            rebinding.Add(list)
            list.DataSource = Nothing
            list.DataSource = table
            list.DisplayMember = display
            list.ValueMember = value
        Finally
            rebinding.Remove(list)
            If own Then Release()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the item the list stands on again, without telling the screen: for the screen the
    ''' selection has not changed.
    ''' </summary>
    Private Sub FollowList(ByVal list As ListControl, ByVal cm As CurrencyManager)
        If list.SelectedIndex <> -1 OrElse cm.Position < 0 Then Return
        Dim own As Boolean = held.Count = 0
        If own Then Hold(New ListControl() {list})
        list.SelectedIndex = cm.Position
        If own Then Release()
    End Sub

    ''' <summary>
    ''' Holds back the screen's own SelectedIndexChanged handlers while combos are rebound: that is
    ''' no choice of the user, and the screen may not have loaded yet.
    ''' </summary>
    Private Sub Hold(ByVal controls As IEnumerable(Of ListControl))
        Dim key As Object = GetType(ComboBox).GetField("SelectedIndexChangedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.GetValue(Nothing)
        If key Is Nothing Then Return
        For Each list As ListControl In controls
            Dim handler As [Delegate] = Events(list)(key)
            If handler IsNot Nothing Then
                Events(list).RemoveHandler(key, handler)
                held.Add(list, handler)
            End If
        Next
    End Sub

    Private Sub Release()
        Dim key As Object = GetType(ComboBox).GetField("SelectedIndexChangedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.GetValue(Nothing)
        For Each pair As KeyValuePair(Of ListControl, [Delegate]) In held
            Events(pair.Key).AddHandler(key, pair.Value)
        Next
        held.Clear()
    End Sub

    Private Shadows Function Events(ByVal list As ListControl) As System.ComponentModel.EventHandlerList
        Return GetType(System.ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(list)
    End Function

End Class
