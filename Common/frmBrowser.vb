''' <summary>
''' Modal list to pick one row: the rows of BrowserItems(0), searched on a chosen column.
''' Browse returns the chosen row with all its columns (hidden ones too), or Nothing.
''' </summary>
Public Class frmBrowser
    Inherits System.Windows.Forms.Form

    Private mConnection As SqlClient.SqlConnection
    Private mBrowserItems As clsBrowserItems()
    Private dvRows As DataView
    Private drChosen As DataRow

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents grdRows As System.Windows.Forms.DataGridView
    Private WithEvents pnlSearch As System.Windows.Forms.Panel
    Private WithEvents cmbColumns As System.Windows.Forms.ComboBox
    Private WithEvents txtSearch As System.Windows.Forms.TextBox
    Private WithEvents pnlButtons As System.Windows.Forms.Panel
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grdRows = New System.Windows.Forms.DataGridView
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.cmbColumns = New System.Windows.Forms.ComboBox
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlSearch.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdRows
        '
        Me.grdRows.AllowUserToAddRows = False
        Me.grdRows.AllowUserToDeleteRows = False
        Me.grdRows.AutoGenerateColumns = False
        Me.grdRows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRows.MultiSelect = False
        Me.grdRows.Name = "grdRows"
        Me.grdRows.ReadOnly = True
        Me.grdRows.RowHeadersVisible = False
        Me.grdRows.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdRows.TabIndex = 1
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.txtSearch)
        Me.pnlSearch.Controls.Add(Me.cmbColumns)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(500, 32)
        Me.pnlSearch.TabIndex = 0
        '
        'cmbColumns
        '
        Me.cmbColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbColumns.Location = New System.Drawing.Point(6, 6)
        Me.cmbColumns.Name = "cmbColumns"
        Me.cmbColumns.Size = New System.Drawing.Size(160, 21)
        Me.cmbColumns.TabIndex = 1
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.Location = New System.Drawing.Point(172, 6)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(322, 20)
        Me.txtSearch.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(500, 36)
        Me.pnlButtons.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(332, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(78, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "موافق"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(416, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "إلغاء"
        '
        'frmBrowser
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(500, 360)
        Me.Controls.Add(Me.grdRows)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlButtons)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBrowser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "بحث"
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>Connection BrowserDataSource runs on; it is handed over closed and left closed.</summary>
    Public Property Connection() As SqlClient.SqlConnection
        Get
            Return mConnection
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mConnection = Value
        End Set
    End Property

    Public Property BrowserItems() As clsBrowserItems()
        Get
            Return mBrowserItems
        End Get
        Set(ByVal Value As clsBrowserItems())
            mBrowserItems = Value
        End Set
    End Property

    ''' <summary>Shows the list and returns the chosen row, or Nothing when cancelled.</summary>
    Public Function Browse() As DataRow
        Dim item As clsBrowserItems = mBrowserItems(0)
        Dim dt As DataTable = item.BrowserDataTable
        Dim width As Integer
        Dim gridWidth As Integer = 0

        If dt Is Nothing Then
            Dim da As New SqlClient.SqlDataAdapter(item.BrowserDataSource, mConnection)
            dt = New DataTable
            ' Fill opens the closed connection and closes it again.
            da.Fill(dt)
        End If
        If clsCommon.SystemSettings.CurentLanguage <> 0 Then
            Me.Text = "Browse"
            btnOK.Text = "OK"
            btnCancel.Text = "Cancel"
        End If

        ' One grid column per table column; a width of 0 hides it, and the search combo offers
        ' the shown ones.
        grdRows.Columns.Clear()
        cmbColumns.Items.Clear()
        ' Each column of dt gets a grid column bound by name, so hidden columns stay in the row
        ' that ChooseRow returns.
        For i As Integer = 0 To dt.Columns.Count - 1
            Dim col As New DataGridViewTextBoxColumn
            width = 100
            ' Columns beyond the end of BrowserColumnsWidth, or all columns when it is Nothing,
            ' take the default 100; a zero or negative width hides the column and keeps it out of
            ' the search combo.
            If Not item.BrowserColumnsWidth Is Nothing AndAlso i <= UBound(item.BrowserColumnsWidth) Then width = item.BrowserColumnsWidth(i)
            col.DataPropertyName = dt.Columns(i).ColumnName
            col.HeaderText = dt.Columns(i).ColumnName
            If width > 0 Then
                col.Width = width
                gridWidth += width
                cmbColumns.Items.Add(dt.Columns(i).ColumnName)
            Else
                col.Visible = False
            End If
            grdRows.Columns.Add(col)
        Next
        ' The view must exist before a search column is selected below, because that selection
        ' raises SelectedIndexChanged and ApplyFilter exits while dvRows is Nothing.
        dvRows = New DataView(dt)
        grdRows.DataSource = dvRows
        If cmbColumns.Items.Count > 0 Then
            ' The preset search column is used only when it is one of the shown columns; otherwise
            ' the first shown column is selected.
            If Not item.ComboItem Is Nothing AndAlso cmbColumns.Items.Contains(item.ComboItem) Then
                cmbColumns.SelectedItem = item.ComboItem
            Else
                cmbColumns.SelectedIndex = 0
            End If
        End If
        ' The form only grows, never shrinks, and is capped at 900. For example, shown widths 200
        ' and 300 give gridWidth 500, and 530 exceeds the 500-wide client area, so the width
        ' becomes 530.
        If gridWidth + 30 > Me.ClientSize.Width Then Me.ClientSize = New Size(Math.Min(gridWidth + 30, 900), Me.ClientSize.Height)

        ' Cleared so that a cancelled call cannot return the row picked in an earlier call.
        drChosen = Nothing
        ' Cancel, Escape or closing the window gives a result other than OK, so the function
        ' returns Nothing.
        If Me.ShowDialog() = DialogResult.OK Then Return drChosen
        Return Nothing
    End Function

    Private Sub ChooseRow()
        ' With the filter leaving no rows there is no current row, and the dialog stays open.
        If grdRows.CurrentRow Is Nothing Then Exit Sub
        ' The grid is bound to the DataView, so each bound item is a DataRowView, and its Row
        ' carries every column of the table.
        drChosen = CType(grdRows.CurrentRow.DataBoundItem, DataRowView).Row
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Keeps the rows whose chosen column, as text, contains the search text.</summary>
    Private Sub ApplyFilter()
        Dim column As String
        Dim text As String = ""

        If dvRows Is Nothing Then Exit Sub
        ' With no search column or empty search text, the filter is removed and all rows show
        ' again.
        If cmbColumns.SelectedIndex < 0 OrElse txtSearch.Text = "" Then
            dvRows.RowFilter = ""
            Exit Sub
        End If
        ' Inside square brackets, a backslash and a closing bracket in the column name must be
        ' escaped for the filter expression.
        column = CStr(cmbColumns.SelectedItem).Replace("\", "\\").Replace("]", "\]")
        ' A quote is doubled, and the LIKE wildcards and brackets are wrapped in brackets so they
        ' match literally. For example, 50% becomes 50[%], giving LIKE '%50[%]%'.
        For Each ch As Char In txtSearch.Text
            Select Case ch
                Case "'"c
                    text &= "''"
                Case "*"c, "%"c, "["c, "]"c
                    text &= "[" & ch & "]"
                Case Else
                    text &= ch
            End Select
        Next
        ' CONVERT turns numbers and dates into text, so LIKE can search any column.
        dvRows.RowFilter = "CONVERT([" & column & "], 'System.String') LIKE '%" & text & "%'"
    End Sub

    ''' <summary>
    ''' The filter runs again both when the search text changes and when the search column changes.
    ''' </summary>
    Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged, cmbColumns.SelectedIndexChanged
        ApplyFilter()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ChooseRow()
    End Sub

    Private Sub grdRows_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdRows.CellDoubleClick
        ' A row index of -1 is the header row, and a double-click there chooses nothing.
        If e.RowIndex >= 0 Then ChooseRow()
    End Sub

    Private Sub grdRows_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdRows.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The key is marked handled so the grid takes no further action on it.
            e.Handled = True
            ChooseRow()
        End If
    End Sub
End Class
