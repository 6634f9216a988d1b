''' <summary>Dialog showing a table in a grid, read-only when GridIsReadOnly is set.</summary>
Public Class frmGridShow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only frmGridShow_Load reads this table. Setting DataTable after the form has loaded does not
    ''' rebind the grid; set it before Show or ShowDialog.
    ''' </summary>
    Private mDataTable As System.Data.DataTable
    ''' <summary>
    ''' Defaults to False, which leaves the grid editable with add and delete rows. Like the table,
    ''' it is read only in Load, so set it before the form is shown.
    ''' </summary>
    Private mGridIsReadOnly As Boolean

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

    ''' <summary>
    ''' Docked to Fill, so the grid takes the whole 600 by 360 client area and resizes with the
    ''' form.
    ''' </summary>
    Private WithEvents grdTable As System.Windows.Forms.DataGridView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grdTable = New System.Windows.Forms.DataGridView
        Me.SuspendLayout()
        '
        'grdTable
        '
        Me.grdTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTable.Name = "grdTable"
        Me.grdTable.TabIndex = 0
        '
        'frmGridShow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 360)
        Me.Controls.Add(Me.grdTable)
        Me.MinimizeBox = False
        Me.Name = "frmGridShow"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

#End Region

    Public Property DataTable() As System.Data.DataTable
        Get
            Return mDataTable
        End Get
        Set(ByVal Value As System.Data.DataTable)
            mDataTable = Value
        End Set
    End Property

    Public Property GridIsReadOnly() As Boolean
        Get
            Return mGridIsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mGridIsReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' The flags are applied before DataSource is assigned, so the grid is already read-only, or
    ''' already editable, when the rows first appear.
    ''' </summary>
    Private Sub frmGridShow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grdTable.ReadOnly = mGridIsReadOnly
        grdTable.AllowUserToAddRows = Not mGridIsReadOnly
        grdTable.AllowUserToDeleteRows = Not mGridIsReadOnly
        ' The grid is bound to the table itself. Edits, added rows and deleted rows made in an
        ' editable grid change mDataTable's rows directly.
        grdTable.DataSource = mDataTable
    End Sub
End Class
