''' <summary>
''' Base of the record screens. The screen hands over its adapter, typed DataSet, table name,
''' connection and navigation procedures, and this form shows one record at a time in the
''' screen's bound controls, with a toolbar to add, save, delete, move, browse and print.
''' </summary>
Public Class frmDataEntry

    Public Enum RecordState
        Added
        Modified
        Deleted
        Unchanged
    End Enum

    Public Enum UpdateMode
        Insert
        Update
        Delete
    End Enum

    Public Event NewRecord()
    Public Event BeforeSave(ByRef Cancel As Boolean, ByVal Status As RecordState, ByRef mode As UpdateMode)
    Public Event Saving(ByRef Cancel As Boolean)
    Public Event NewRecordAdded()
    Public Event RecordUpdated(ByVal id As Integer, ByVal mode As UpdateMode)
    Public Event PositionChanged(ByVal currentPosition As Integer)
    Public Event PrintRecord()
    Public Event Browser()

    Private mTableName As String
    Private mDataAdapter As SqlClient.SqlDataAdapter
    Private mDataSet As System.Data.DataSet
    Private mConnection As SqlClient.SqlConnection
    Private mMoveFirstProcedure As String
    Private mMovePreviousProcedure As String
    Private mMoveNextProcedure As String
    Private mMoveLastProcedure As String
    Private mDataSourceTableName As String
    Private mIdFieldName As String
    Private mCurrentUser As clsSecurity
    ' True while the shown row is a new one that is not saved yet.
    Private mIsNew As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Properties"

    ''' <summary>Name of the DataSet table that holds the record (any case).</summary>
    Public Property TableName() As String
        Get
            Return mTableName
        End Get
        Set(ByVal Value As String)
            mTableName = Value
        End Set
    End Property

    Public Property DataAdapter() As SqlClient.SqlDataAdapter
        Get
            Return mDataAdapter
        End Get
        Set(ByVal Value As SqlClient.SqlDataAdapter)
            mDataAdapter = Value
        End Set
    End Property

    Public Property DataSet() As System.Data.DataSet
        Get
            Return mDataSet
        End Get
        Set(ByVal Value As System.Data.DataSet)
            mDataSet = Value
        End Set
    End Property

    ''' <summary>Connection the navigation procedures and the entry log run on.</summary>
    Public Property Connection() As SqlClient.SqlConnection
        Get
            Return mConnection
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            mConnection = Value
        End Set
    End Property

    Public Property MoveFirstProcedure() As String
        Get
            Return mMoveFirstProcedure
        End Get
        Set(ByVal Value As String)
            mMoveFirstProcedure = Value
        End Set
    End Property

    Public Property MovePreviousProcedure() As String
        Get
            Return mMovePreviousProcedure
        End Get
        Set(ByVal Value As String)
            mMovePreviousProcedure = Value
        End Set
    End Property

    Public Property MoveNextProcedure() As String
        Get
            Return mMoveNextProcedure
        End Get
        Set(ByVal Value As String)
            mMoveNextProcedure = Value
        End Set
    End Property

    Public Property MoveLastProcedure() As String
        Get
            Return mMoveLastProcedure
        End Get
        Set(ByVal Value As String)
            mMoveLastProcedure = Value
        End Set
    End Property

    ''' <summary>The database table of the record; its entry log is Log_ followed by this name.</summary>
    Public Property DataSourceTableName() As String
        Get
            Return mDataSourceTableName
        End Get
        Set(ByVal Value As String)
            mDataSourceTableName = Value
        End Set
    End Property

    Public Property IdFieldName() As String
        Get
            Return mIdFieldName
        End Get
        Set(ByVal Value As String)
            mIdFieldName = Value
        End Set
    End Property

    ''' <summary>The logged-in user, set by the host program.</summary>
    Public Property CurrentUser() As clsSecurity
        Get
            Return mCurrentUser
        End Get
        Set(ByVal Value As clsSecurity)
            mCurrentUser = Value
        End Set
    End Property

#End Region

#Region "Navigation"

    Public Sub MoveFirst()
        ShowRecord(RunMoveProcedure(mMoveFirstProcedure, Nothing))
    End Sub

    Public Sub MoveLast()
        ShowRecord(RunMoveProcedure(mMoveLastProcedure, Nothing))
    End Sub

    ''' <summary>With no saved record shown, this goes to the last record.</summary>
    Public Sub MovePrevious()
        Dim id As Object = CurrentId()
        If id Is Nothing Then
            MoveLast()
        Else
            ' At the first record the procedure returns no row and the record stays.
            id = RunMoveProcedure(mMovePreviousProcedure, id)
            If Not id Is Nothing Then ShowRecord(id)
        End If
    End Sub

    ''' <summary>With no saved record shown, this goes to the first record.</summary>
    Public Sub MoveNext()
        Dim id As Object = CurrentId()
        If id Is Nothing Then
            MoveFirst()
        Else
            id = RunMoveProcedure(mMoveNextProcedure, id)
            If Not id Is Nothing Then ShowRecord(id)
        End If
    End Sub

    ''' <summary>Shows the record whose id is given (an empty form when there is none).</summary>
    Public Sub Find(ByVal id As Object)
        ShowRecord(id)
    End Sub

#End Region

#Region "Editing"

    ''' <summary>Shows a blank row in the bound controls; Save inserts it.</summary>
    Public Sub AddNew()
        Dim cm As CurrencyManager = RecordManager()
        cm.CancelCurrentEdit()
        RecordTable.Clear()
        cm.AddNew()
        mIsNew = True
        RaiseEvent NewRecord()
    End Sub

    Public Sub Save()
        Dim cm As CurrencyManager = RecordManager()
        Dim Cancel As Boolean = False
        Dim Status As RecordState = RecordState.Modified
        Dim mode As UpdateMode = UpdateMode.Update
        Dim row As DataRow
        Dim id As Integer

        If cm.Count = 0 Then Exit Sub
        If mIsNew Then
            Status = RecordState.Added
            mode = UpdateMode.Insert
        End If
        RaiseEvent BeforeSave(Cancel, Status, mode)
        If Cancel Then Exit Sub
        RaiseEvent Saving(Cancel)
        If Cancel Then Exit Sub

        ' The toolbar takes no focus, so the last edit is not validated yet: every bound value is
        ' written to the row, including those the screen's handlers have just set.
        For Each bnd As Binding In cm.Bindings
            bnd.WriteValue()
        Next
        cm.EndCurrentEdit()
        row = CType(cm.Current, DataRowView).Row
        If mDataAdapter.Update(mDataSet, RecordTable.TableName) = 0 Then Exit Sub
        ' The insert procedure selects the saved row again, so a new row now holds its identity.
        id = CInt(row(mIdFieldName))
        WriteEntryLog(id, mode)
        If mIsNew Then RaiseEvent NewRecordAdded()
        RaiseEvent RecordUpdated(id, mode)
        ShowRecord(id)
    End Sub

    ''' <summary>Deletes the shown record after asking, then shows the next one.</summary>
    Public Sub Delete()
        Dim cm As CurrencyManager = RecordManager()
        Dim Cancel As Boolean = False
        Dim mode As UpdateMode = UpdateMode.Delete
        Dim msg As String
        Dim row As DataRow
        Dim id As Integer
        Dim nextId As Object

        If cm.Count = 0 Then Exit Sub
        ' A new row is not in the database yet: it is dropped.
        If mIsNew Then
            MoveFirst()
            Exit Sub
        End If
        If clsCommon.SystemSettings.CurentLanguage = 0 Then
            msg = "هل تريد حذف السجل الحالي؟"
        Else
            msg = "Do you want to delete the current record?"
        End If
        If MessageBox.Show(msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        RaiseEvent BeforeSave(Cancel, RecordState.Deleted, mode)
        If Cancel Then Exit Sub

        cm.CancelCurrentEdit()
        row = RecordTable.Rows(0)
        id = CInt(row(mIdFieldName))
        row.Delete()
        Try
            mDataAdapter.Update(mDataSet, RecordTable.TableName)
        Catch ex As Exception
            row.RejectChanges()
            cm.Refresh()
            Throw ex
        End Try
        WriteEntryLog(id, mode)
        RaiseEvent RecordUpdated(id, mode)

        nextId = RunMoveProcedure(mMoveNextProcedure, id)
        If nextId Is Nothing Then nextId = RunMoveProcedure(mMovePreviousProcedure, id)
        ShowRecord(nextId)
    End Sub

#End Region

#Region "Helpers"

    Private Function RecordTable() As DataTable
        ' Tables() finds the name whatever its case.
        Return mDataSet.Tables(mTableName)
    End Function

    Private Function RecordManager() As CurrencyManager
        Return CType(Me.BindingContext(mDataSet, RecordTable.TableName), CurrencyManager)
    End Function

    ''' <summary>Id of the saved record shown, or Nothing.</summary>
    Private Function CurrentId() As Object
        If mIsNew OrElse RecordTable.Rows.Count = 0 Then Return Nothing
        Return RecordTable.Rows(0)(mIdFieldName)
    End Function

    ''' <summary>Runs a navigation procedure and returns the id it selects, or Nothing.</summary>
    Private Function RunMoveProcedure(ByVal Procedure As String, ByVal id As Object) As Object
        Dim cmd As New SqlClient.SqlCommand(Procedure, mConnection)
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Dim dt As New DataTable

        cmd.CommandType = CommandType.StoredProcedure
        If Not id Is Nothing Then cmd.Parameters.Add(New SqlClient.SqlParameter("@ID", id))
        ' Fill opens the connection only when it is closed, and closes only what it opened.
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return Nothing
        If IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>Loads the record with this id into the table and the bound controls.</summary>
    Private Sub ShowRecord(ByVal id As Object)
        Dim dt As DataTable = RecordTable()
        Dim cm As CurrencyManager = RecordManager()

        cm.CancelCurrentEdit()
        dt.Clear()
        mIsNew = False
        If Not id Is Nothing Then
            ' The key parameter is the first one after @RETURN_VALUE (@ID or @id).
            For Each prm As SqlClient.SqlParameter In mDataAdapter.SelectCommand.Parameters
                If prm.Direction = ParameterDirection.Input OrElse prm.Direction = ParameterDirection.InputOutput Then
                    prm.Value = id
                    Exit For
                End If
            Next
            mDataAdapter.Fill(mDataSet, dt.TableName)
        End If
        If cm.Count > 0 Then cm.Position = 0
        cm.Refresh()
        If cm.Count > 0 Then
            RaiseEvent PositionChanged(cm.Position)
        Else
            ' With no row the bindings may keep the last values shown: the controls are cleared.
            For Each bnd As Binding In cm.Bindings
                If TypeOf bnd.Control Is ListControl Then
                    CType(bnd.Control, ListControl).SelectedIndex = -1
                ElseIf Not TypeOf bnd.Control Is DateTimePicker Then
                    bnd.Control.Text = ""
                End If
            Next
        End If
    End Sub

    Private Sub WriteEntryLog(ByVal id As Integer, ByVal mode As UpdateMode)
        Dim cmd As New SqlClient.SqlCommand
        Dim opened As Boolean = False
        Dim user As String = ""

        If Not mCurrentUser Is Nothing Then user = mCurrentUser.UserId
        cmd.Connection = mConnection
        cmd.CommandText = "INSERT INTO [Log_" & mDataSourceTableName & "] (recordId, logDate, userId, action) VALUES (@recordId, @logDate, @userId, @action)"
        cmd.Parameters.Add("@recordId", SqlDbType.Int).Value = id
        cmd.Parameters.Add("@logDate", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@userId", SqlDbType.NVarChar, 50).Value = user
        cmd.Parameters.Add("@action", SqlDbType.NVarChar, 20).Value = mode.ToString()
        If mConnection.State = ConnectionState.Closed Then
            mConnection.Open()
            opened = True
        End If
        Try
            cmd.ExecuteNonQuery()
        Finally
            If opened Then mConnection.Close()
        End Try
    End Sub

#End Region

#Region "Form & Toolbar Events"

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The screens place their controls from the top of the client area: they move down below
        ' the toolbar, and the form grows by its height.
        For Each ctl As Control In Me.Controls
            If Not ctl Is tbrRecord Then ctl.Top += tbrRecord.Height
        Next
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + tbrRecord.Height)
        If clsCommon.SystemSettings.CurentLanguage <> 0 Then
            tbnNew.Text = "New"
            tbnSave.Text = "Save"
            tbnDelete.Text = "Delete"
            tbnFirst.ToolTipText = "First"
            tbnPrevious.ToolTipText = "Previous"
            tbnNext.ToolTipText = "Next"
            tbnLast.ToolTipText = "Last"
            tbnBrowse.Text = "Browse"
            tbnPrint.Text = "Print"
        End If
        MyBase.OnLoad(e)
    End Sub

    Private Sub Toolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbnNew.Click, tbnSave.Click, tbnDelete.Click, tbnFirst.Click, tbnPrevious.Click, tbnNext.Click, tbnLast.Click, tbnBrowse.Click, tbnPrint.Click
        Try
            If sender Is tbnNew Then
                AddNew()
            ElseIf sender Is tbnSave Then
                Save()
            ElseIf sender Is tbnDelete Then
                Delete()
            ElseIf sender Is tbnFirst Then
                MoveFirst()
            ElseIf sender Is tbnPrevious Then
                MovePrevious()
            ElseIf sender Is tbnNext Then
                MoveNext()
            ElseIf sender Is tbnLast Then
                MoveLast()
            ElseIf sender Is tbnBrowse Then
                RaiseEvent Browser()
            ElseIf sender Is tbnPrint Then
                RaiseEvent PrintRecord()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#End Region

End Class
