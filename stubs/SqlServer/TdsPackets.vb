' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' TDS packets: a message from the client is one or more packets of an 8-byte header
' (type, status, big-endian length, SPID, packet id, window) and a payload; the last one
' carries the end-of-message status bit.

Friend Module TdsPacketType
    Public Const SqlBatch As Byte = 1
    Public Const Rpc As Byte = 3
    Public Const Reply As Byte = 4
    Public Const Attention As Byte = 6
    Public Const Login7 As Byte = 16
    Public Const PreLogin As Byte = 18

    Public Const StatusEndOfMessage As Byte = &H1
    Public Const StatusResetConnection As Byte = &H8
    Public Const StatusResetConnectionSkipTran As Byte = &H10
End Module

''' <summary>A whole client message: the type and status of its first packet and all payloads joined.</summary>
Friend Class TdsMessage
    Public Type As Byte
    Public Status As Byte
    Public Data As Byte()

    Public ReadOnly Property ResetConnection() As Boolean
        Get
            Return (Status And (StatusResetConnection Or StatusResetConnectionSkipTran)) <> 0
        End Get
    End Property
End Class

Friend Class TdsPacketStream
    Private ReadOnly stream As Stream
    Private ReadOnly spid As Integer
    ''' <summary>Size of the packets the server sends, header included.</summary>
    Public PacketSize As Integer = 4096

    Public Sub New(stream As Stream, spid As Integer)
        Me.stream = stream
        Me.spid = spid
    End Sub

    ''' <summary>The next message, or Nothing when the client has closed the connection.</summary>
    Public Function ReadMessage() As TdsMessage
        Dim header(7) As Byte
        Dim body As New MemoryStream
        Dim message As TdsMessage = Nothing
        Do
            If Not ReadFully(header, 8) Then Return Nothing
            Dim length As Integer = CInt(header(2)) * 256 + header(3)
            If length < 8 Then Throw New InvalidDataException("bad TDS packet length " & length)
            Dim payload(length - 9) As Byte
            If Not ReadFully(payload, length - 8) Then Return Nothing
            If message Is Nothing Then message = New TdsMessage With {.Type = header(0), .Status = header(1)}
            body.Write(payload, 0, payload.Length)
        Loop While (header(1) And StatusEndOfMessage) = 0
        message.Data = body.ToArray()
        Return message
    End Function

    Private Function ReadFully(buffer As Byte(), count As Integer) As Boolean
        Dim done As Integer = 0
        While done < count
            Dim n As Integer = stream.Read(buffer, done, count - done)
            If n <= 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends one message, split into packets of PacketSize.</summary>
    Public Sub WriteMessage(type As Byte, data As Byte())
        Dim room As Integer = PacketSize - 8
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Using all As New MemoryStream
            Do
                Dim count As Integer = Math.Min(room, data.Length - offset)
                Dim last As Boolean = offset + count >= data.Length
                Dim length As Integer = count + 8
                all.WriteByte(type)
                all.WriteByte(If(last, StatusEndOfMessage, CByte(0)))
                all.WriteByte(CByte(length >> 8))
                all.WriteByte(CByte(length And &HFF))
                all.WriteByte(CByte((spid >> 8) And &HFF))
                all.WriteByte(CByte(spid And &HFF))
                all.WriteByte(CByte(packetId And &HFF))
                all.WriteByte(0)
                all.Write(data, offset, count)
                offset += count
                packetId += 1
                If last Then Exit Do
            Loop
            all.Position = 0
            all.CopyTo(stream)
        End Using
        stream.Flush()
    End Sub
End Class
