''' <summary>
''' Base of the screens.
''' </summary>
Public Class frmGeneralForm
    Inherits System.Windows.Forms.Form

    Private rebinding As Boolean

    ''' <summary>
    ''' Mono's list controls bind a combo whose DataSource is a DataSet to the DataSet itself and
    ''' ignore the table part of a "table.column" member, so they would list nothing. Such a combo
    ''' is pointed at the table and the bare column names before the screen loads, and again
    ''' whenever the screen changes its members.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        BindListsToTables(Me)
        MyBase.OnLoad(e)
    End Sub

    Private Sub BindListsToTables(ByVal parent As Control)
        For Each c As Control In parent.Controls
            If TypeOf c Is ListControl Then
                AddHandler CType(c, ListControl).DisplayMemberChanged, AddressOf ListMembersChanged
                AddHandler CType(c, ListControl).ValueMemberChanged, AddressOf ListMembersChanged
                ListMembersChanged(c, EventArgs.Empty)
            End If
            BindListsToTables(c)
        Next
    End Sub

    Private Sub ListMembersChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim list As ListControl = CType(sender, ListControl)
        Dim table As DataTable = TryCast(list.DataSource, DataTable)
        If TypeOf list.DataSource Is DataSet AndAlso list.DisplayMember.Contains(".") Then
            table = CType(list.DataSource, DataSet).Tables(list.DisplayMember.Split("."c)(0))
        End If
        If rebinding OrElse table Is Nothing Then Return
        Dim prefix As String = table.TableName & "."
        Dim display As String = list.DisplayMember, value As String = list.ValueMember
        If list.DataSource Is table AndAlso Not display.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) _
            AndAlso Not value.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then Return
        If display.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then display = display.Substring(prefix.Length)
        If value.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then value = value.Substring(prefix.Length)
        rebinding = True
        Try
            list.DataSource = Nothing
            list.DataSource = table
            list.DisplayMember = display
            list.ValueMember = value
        Finally
            rebinding = False
        End Try
    End Sub

End Class
