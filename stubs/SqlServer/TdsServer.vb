' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' The TDS listener: one thread per client connection, each with its own engine session.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class TdsServer
    Private ReadOnly sqlEngine As Engine
    Private ReadOnly listener As TcpListener
    Private lastSpid As Integer = 50

    Public Sub New(sqlEngine As Engine, port As Integer)
        Me.sqlEngine = sqlEngine
        ' The listener is bound to the loopback address alone, so only clients on the same machine
        ' can connect. SQL Server with TCP/IP enabled listens on all addresses by default.
        listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public Sub Start()
        listener.Start()
    End Sub

    ''' <summary>Accepts clients until the process ends.</summary>
    Public Sub Run()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            client.NoDelay = True
            Dim connection As New TdsConnection(sqlEngine, client, Interlocked.Increment(lastSpid))
            Dim t As New Thread(AddressOf connection.Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Sub
End Class

''' <summary>One client connection: PRELOGIN, LOGIN7, then requests until the client goes.</summary>
Friend Class TdsConnection
    Private ReadOnly sqlEngine As Engine
    Private ReadOnly client As TcpClient
    Private ReadOnly packets As TdsPacketStream
    Private tdsVersion As UInteger
    Private session As Session

    Public Sub New(sqlEngine As Engine, client As TcpClient, spid As Integer)
        Me.sqlEngine = sqlEngine
        Me.client = client
        packets = New TdsPacketStream(client.GetStream(), spid)
    End Sub

    Public Sub Run()
        Try
            Dim message As TdsMessage = packets.ReadMessage()
            If message IsNot Nothing AndAlso message.Type = PreLogin Then
                SendPreLoginResponse()
                message = packets.ReadMessage()
            End If
            If message Is Nothing OrElse message.Type <> Login7 OrElse Not Login(message) Then Return
            Do
                message = packets.ReadMessage()
                If message Is Nothing Then Exit Do
                Select Case message.Type
                    Case SqlBatch, Rpc
                        RunRequest(message)
                    Case Attention
                        ' The client sends it only after it has the reply to the request it cancels.
                        Dim w As New TdsTokenWriter
                        ' No request is ever running when ATTENTION is read, because each request
                        ' is answered in full before the next message is taken. So this only
                        ' acknowledges the attention. SQL Server instead stops the batch in
                        ' progress and then sends the DONE with the attention bit.
                        w.Done(TokenDone, DoneAttention, 0, 0)
                        packets.WriteMessage(Reply, w.ToArray())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("connection ended: " & ex.ToString())
        Finally
            If session IsNot Nothing Then session.Close()
            client.Close()
        End Try
    End Sub

    ''' <summary>Version 16.0, no encryption, no MARS.</summary>
    Private Sub SendPreLoginResponse()
        ' This stub offers no encryption at all, whereas SQL Server can encrypt at least the
        ' login. A client whose connection string requires encryption therefore gets an error from
        ' SqlClient instead of a connection.
        Dim options As Byte()() = {
            New Byte() {16, 0, 7, 208, 0, 0},  ' 0 VERSION
            New Byte() {2},                    ' 1 ENCRYPTION: not supported
            New Byte() {0},                    ' 2 INSTOPT: instance name accepted
            New Byte() {},                     ' 3 THREADID
            New Byte() {0}}                    ' 4 MARS: off
        Dim headerLength As Integer = options.Length * 5 + 1
        Dim data As New List(Of Byte)
        Dim offset As Integer = headerLength
        For i As Integer = 0 To options.Length - 1
            data.Add(CByte(i))
            data.Add(CByte(offset >> 8)) : data.Add(CByte(offset And &HFF))
            data.Add(CByte(options(i).Length >> 8)) : data.Add(CByte(options(i).Length And &HFF))
            offset += options(i).Length
        Next
        data.Add(&HFF)
        For Each o In options
            data.AddRange(o)
        Next
        packets.WriteMessage(Reply, data.ToArray())
    End Sub

    Private Function Login(message As TdsMessage) As Boolean
        Dim request As TdsLogin = TdsLogin.Parse(message.Data)
        tdsVersion = Math.Min(request.TdsVersion, &H74000004UI)
        Dim database As String = If(request.Database = "", "master", request.Database)
        Dim w As New TdsTokenWriter
        If Not sqlEngine.CheckLogin(request.UserName, request.Password) Then
            Return LoginFailed(w, request.UserName)
        End If
        If Not sqlEngine.DatabaseExists(database) Then
            w.Message(TokenError, 4060, 1, 11, "Cannot open database """ & database & """ requested by the login. The login failed.", "", 1)
            Return LoginFailed(w, request.UserName)
        End If
        session = sqlEngine.OpenSession(database)

        Dim packetSize As Integer = request.PacketSize
        If packetSize = 0 Then packetSize = 4096
        packetSize = Math.Max(512, Math.Min(32767, packetSize))
        w.EnvChange(EnvDatabase, database, "master")
        w.EnvChangeCollation()
        w.LoginAck(tdsVersion)
        w.EnvChange(EnvPacketSize, packetSize.ToString(), packets.PacketSize.ToString())
        w.Done(TokenDone, DoneFinal, 0, 0)
        packets.WriteMessage(Reply, w.ToArray())
        packets.PacketSize = packetSize
        Return True
    End Function

    Private Function LoginFailed(w As TdsTokenWriter, userName As String) As Boolean
        w.Message(TokenError, 18456, 1, 14, "Login failed for user '" & userName & "'.", "", 1)
        w.Done(TokenDone, DoneError, 0, 0)
        packets.WriteMessage(Reply, w.ToArray())
        Return False
    End Function

    ''' <summary>A SQL batch or an RPC call; the reply holds everything the engine emitted.</summary>
    Private Sub RunRequest(message As TdsMessage)
        If message.ResetConnection Then session.Reset()
        Dim reader As New TdsRequestReader(message.Data)
        If tdsVersion >= &H72000000UI Then reader.SkipAllHeaders()
        Dim response As New TdsResponse(message.Type = Rpc)
        Try
            If message.Type = SqlBatch Then
                session.ExecuteBatch(reader.ReadBatchText(), AddressOf response.Emit)
            Else
                Dim rpcCall As TdsRpcCall = reader.ReadRpc()
                response.RpcParameters = rpcCall.Parameters
                session.ExecuteRpc(rpcCall.ProcName, rpcCall.Parameters, AddressOf response.Emit)
            End If
        Catch ex As Exception
            Console.Error.WriteLine("request failed: " & ex.ToString())
            ' Every exception from the engine is reported as error 50000 at severity 16, carrying
            ' only the exception's message. SQL Server reports the specific number of each error,
            ' so a client here cannot tell failures apart by number.
            response.Emit(New ErrorItem With {.Number = 50000, .Severity = 16, .Message = ex.Message})
        End Try
        packets.WriteMessage(Reply, response.Finish())
    End Sub
End Class

''' <summary>Turns the items of one request into tokens. Each statement's DONE is held back until
''' the next item shows whether more follows; the reply ends with DONE (batch) or DONEPROC (RPC).</summary>
Friend Class TdsResponse
    Private ReadOnly w As New TdsTokenWriter
    Private ReadOnly isRpc As Boolean
    Public RpcParameters As List(Of RpcParameter)
    Private hasPending As Boolean
    Private pendingToken As Byte
    Private pendingStatus As UShort
    Private pendingCmd As UShort
    Private pendingCount As Long
    ''' <summary>An ERROR was written and its statement's DONE (with DONE_ERROR) has not.</summary>
    Private errorPending As Boolean

    Public Sub New(isRpc As Boolean)
        Me.isRpc = isRpc
    End Sub

    Private Function StatementToken(inProc As Boolean) As Byte
        Return If(isRpc OrElse inProc, TokenDoneInProc, TokenDone)
    End Function

    Private Sub Pend(token As Byte, status As UShort, curCmd As UShort, count As Long)
        FlushPending()
        hasPending = True
        pendingToken = token
        pendingStatus = status
        pendingCmd = curCmd
        pendingCount = count
    End Sub

    ''' <summary>Writes the held DONE, now known not to be the last token.</summary>
    Private Sub FlushPending()
        If Not hasPending Then Return
        w.Done(pendingToken, pendingStatus Or DoneMore, pendingCmd, pendingCount)
        hasPending = False
    End Sub

    Public Sub Emit(item As BatchItem)
        If errorPending AndAlso Not (TypeOf item Is DoneItem OrElse TypeOf item Is ErrorItem) Then
            Pend(StatementToken(False), DoneError, 0, 0)
            errorPending = False
        End If
        If TypeOf item Is DoneItem Then
            Dim done As DoneItem = DirectCast(item, DoneItem)
            Dim status As UShort = If(done.RowCount.HasValue, DoneCount, DoneFinal)
            If errorPending Then status = status Or DoneError
            errorPending = False
            Pend(StatementToken(done.InProc), status, If(done.IsSelect, CmdSelect, CmdUpdate), If(done.RowCount, 0L))
            Return
        End If
        FlushPending()
        If TypeOf item Is ResultSetItem Then
            Dim rs As ResultSetItem = DirectCast(item, ResultSetItem)
            Dim columns As List(Of ColumnInfo) = FitStringColumns(rs)
            w.ColMetadata(columns)
            For Each values In rs.Rows
                w.Row(columns, values)
            Next
        ElseIf TypeOf item Is ErrorItem Then
            Dim e As ErrorItem = DirectCast(item, ErrorItem)
            w.Message(TokenError, e.Number, e.State, e.Severity, e.Message, e.ProcName, e.LineNumber)
            errorPending = True
        ElseIf TypeOf item Is InfoItem Then
            Dim i As InfoItem = DirectCast(item, InfoItem)
            w.Message(TokenInfo, i.Number, 1, Math.Min(i.Severity, CByte(10)), i.Message, "", 1)
        ElseIf TypeOf item Is DatabaseChangedItem Then
            Dim c As DatabaseChangedItem = DirectCast(item, DatabaseChangedItem)
            w.EnvChange(EnvDatabase, c.NewDatabase, If(c.OldDatabase, ""))
        ElseIf TypeOf item Is ReturnStatusItem Then
            w.ReturnStatus(DirectCast(item, ReturnStatusItem).Value)
        ElseIf TypeOf item Is OutputParameterItem Then
            WriteOutputParameter(DirectCast(item, OutputParameterItem))
        End If
    End Sub

    ''' <summary>The columns as sent: a string column whose values are longer than its declared
    ''' length is declared as long as its longest value (or max), so nothing is cut.</summary>
    Private Shared Function FitStringColumns(rs As ResultSetItem) As List(Of ColumnInfo)
        Dim columns As New List(Of ColumnInfo)(rs.Columns)
        For i As Integer = 0 To columns.Count - 1
            Dim c As ColumnInfo = columns(i)
            If (c.Type <> SqlType.NVarChar AndAlso c.Type <> SqlType.VarChar) OrElse c.Length <= 0 OrElse c.Length > 4000 Then Continue For
            Dim longest As Integer = c.Length
            For Each values In rs.Rows
                If i < values.Length AndAlso values(i) IsNot Nothing AndAlso values(i) IsNot DBNull.Value Then
                    longest = Math.Max(longest, Convert.ToString(values(i), CultureInfo.InvariantCulture).Length)
                End If
            Next
            If longest > c.Length Then
                columns(i) = New ColumnInfo With {.Name = c.Name, .Type = c.Type, .Nullable = c.Nullable,
                                                  .Length = If(longest > 4000, -1, longest)}
            End If
        Next
        Return columns
    End Function

    Private Sub WriteOutputParameter(p As OutputParameterItem)
        Dim ordinal As Integer = 0
        Dim sent As RpcParameter = Nothing
        If RpcParameters IsNot Nothing Then
            For i As Integer = 0 To RpcParameters.Count - 1
                If String.Equals(RpcParameters(i).Name, p.Name, StringComparison.OrdinalIgnoreCase) Then
                    ordinal = i
                    sent = RpcParameters(i)
                    Exit For
                End If
            Next
        End If
        Dim column As New ColumnInfo With {.Name = p.Name, .Type = p.Type}
        Select Case p.Type
            Case SqlType.NVarChar, SqlType.VarChar
                Dim text As String = If(p.Value Is Nothing OrElse p.Value Is DBNull.Value, "", Convert.ToString(p.Value, CultureInfo.InvariantCulture))
                column.Length = If(sent IsNot Nothing AndAlso sent.Length > 0, sent.Length, 4000)
                If text.Length > column.Length Then column.Length = -1
            Case SqlType.Decimal
                ' Output decimals are always declared with precision 38 and the scale of the value
                ' itself. SQL Server sends the precision and scale of the parameter as declared.
                column.Precision = 38
                If TypeOf p.Value Is Decimal Then column.Scale = CByte((Decimal.GetBits(CDec(p.Value))(3) >> 16) And &HFF)
        End Select
        w.ReturnValue(ordinal, p.Name, column, p.Value)
    End Sub

    ''' <summary>The whole reply, closed by its final DONE or DONEPROC.</summary>
    Public Function Finish() As Byte()
        If errorPending Then
            Pend(StatementToken(False), DoneError, 0, 0)
            errorPending = False
        End If
        If isRpc Then
            FlushPending()
            w.Done(TokenDoneProc, DoneFinal, CmdExecute, 0)
        ElseIf hasPending AndAlso pendingToken = TokenDone Then
            w.Done(pendingToken, pendingStatus, pendingCmd, pendingCount)
        Else
            FlushPending()
            w.Done(TokenDone, DoneFinal, 0, 0)
        End If
        Return w.ToArray()
    End Function
End Class
