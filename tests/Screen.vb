Imports System.Reflection

''' <summary>
''' Opens screens as the Launcher opens them, answers the message boxes and input boxes they show
''' (a timer on the screens' own thread), and reads or writes the database beside them.
''' </summary>
Public Module Screen
    ''' <summary>The texts of the message boxes shown since the last Open, and the file names the save dialogs proposed.</summary>
    Public Messages As New List(Of String)
    ''' <summary>Answers for the next dialogs: a String for an input box (Nothing = Cancel), a browser (the text to search
    ''' for) or a save dialog (a path ending in .xlsx), a DialogResult for a message box, or an Action(Of Form) that
    ''' reads and answers any other dialog itself.</summary>
    Public Answers As New Queue(Of Object)
    Private WithEvents Watch As New Timer With {.Interval = 50}
    Public User As Common.clsSecurity

    Public Function Open(ByVal name As String, Optional ByVal language As String = "ar") As Form
        Messages.Clear()
        Answers.Clear()
        User = Launcher.Program.Start(language, "admin")
        Dim frm As Form = Launcher.Program.CreateScreen(name, User)
        Watch.Start()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each f As Form In Application.OpenForms
            If Not f.Modal Then Continue For
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim answer As Object = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            Dim owner As FieldInfo = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim save As SaveFileDialog = If(owner Is Nothing, Nothing, TryCast(owner.GetValue(f), SaveFileDialog))
            Dim search As Control() = f.Controls.Find("txtSearch", True)
            If TypeOf answer Is Action(Of Form) Then
                CType(answer, Action(Of Form))(f)
            ElseIf text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(f)))
                f.DialogResult = If(TypeOf answer Is DialogResult, answer, DialogResult.OK)
            ElseIf save IsNot Nothing AndAlso TypeOf answer Is String AndAlso CStr(answer).EndsWith(".xlsx") Then
                ' Mono's save dialog: the proposed file name goes to Messages, the answer into its box.
                Dim box As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(save)
                Messages.Add(box.Text)
                box.Text = CStr(answer)
                CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(save), Button).PerformClick()
            ElseIf search.Length > 0 AndAlso answer IsNot Nothing Then
                ' The browser: the answer is searched for and the first row found is chosen.
                search(0).Text = CStr(answer)
                f.AcceptButton.PerformClick()
            Else
                Dim box As TextBox = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                If box IsNot Nothing AndAlso answer IsNot Nothing Then box.Text = CStr(answer)
                f.DialogResult = If(answer Is Nothing, DialogResult.Cancel, DialogResult.OK)
            End If
            Exit For
        Next
    End Sub

    ''' <summary>Lets the screen handle what is pending.</summary>
    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Clicks a button of a record screen's toolbar: New, Save, Delete, First, Previous, Next, Last, Browse, Print.</summary>
    Public Sub Tool(ByVal frm As Form, ByVal name As String)
        frm.Controls.OfType(Of ToolStrip)().First().Items("tbn" & name).PerformClick()
        Pump()
    End Sub

    Public Function Control(Of T As System.Windows.Forms.Control)(ByVal frm As Form, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    Private Function Connect() As SqlConnection
        Dim config As New System.Configuration.AppSettingsReader
        Dim cn As New SqlConnection(config.GetValue("cnPririnor.ConnectionString", GetType(String)) & ";password=" & config.GetValue("DataSourcePassword", GetType(String)))
        cn.Open()
        Return cn
    End Function

    ''' <summary>Runs a query on the program's database; parameters come in name, value pairs.</summary>
    Public Function Query(ByVal sql As String, ParamArray ByVal args As Object()) As DataTable
        Using cn As SqlConnection = Connect(), cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To args.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
            Next
            Dim dt As New DataTable
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If reader.FieldCount > 0 Then dt.Load(reader)
            End Using
            Return dt
        End Using
    End Function

    Public Function Scalar(ByVal sql As String, ParamArray ByVal args As Object()) As Object
        Dim dt As DataTable = Query(sql, args)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function
End Module
