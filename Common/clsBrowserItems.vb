''' <summary>
''' What frmBrowser lists: a SELECT run on its connection, or a table already in memory, with one
''' column width per column (0 hides a column) and the column offered first for searching.
''' </summary>
Public Class clsBrowserItems
    Private mBrowserDataSource As String
    Private mBrowserColumnsWidth As Integer()
    Private mComboItem As String
    Private mBrowserDataTable As DataTable

    Public Sub New()
        MyBase.New()
    End Sub

    Public Property BrowserDataSource() As String
        Get
            Return mBrowserDataSource
        End Get
        Set(ByVal Value As String)
            mBrowserDataSource = Value
        End Set
    End Property

    Public Property BrowserColumnsWidth() As Integer()
        Get
            Return mBrowserColumnsWidth
        End Get
        Set(ByVal Value As Integer())
            mBrowserColumnsWidth = Value
        End Set
    End Property

    Public Property ComboItem() As String
        Get
            Return mComboItem
        End Get
        Set(ByVal Value As String)
            mComboItem = Value
        End Set
    End Property

    Public Property BrowserDataTable() As DataTable
        Get
            Return mBrowserDataTable
        End Get
        Set(ByVal Value As DataTable)
            mBrowserDataTable = Value
        End Set
    End Property
End Class
