' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' Reading what the client sends: LOGIN7, SQL batches and RPC requests (TDS 7.2 and later, which
' open with ALL_HEADERS), with the parameter types SqlClient uses.

Friend Class TdsLogin
    Public TdsVersion As UInteger
    Public PacketSize As Integer
    Public UserName As String
    Public Password As String
    Public Database As String

    ''' <summary>
    ''' Only the version, packet size, user name, database and password of LOGIN7 are read here. SQL
    ''' Server also acts on fields this ignores, such as the option flags and the SSPI data used for
    ''' Windows authentication.
    ''' </summary>
    Public Shared Function Parse(d As Byte()) As TdsLogin
        Dim login As New TdsLogin
        login.TdsVersion = BitConverter.ToUInt32(d, 4)
        login.PacketSize = BitConverter.ToInt32(d, 8)
        login.UserName = Field(d, 40)
        login.Database = Field(d, 68)
        ' The password is obfuscated: each byte had its nibbles swapped and was XORed with 0xA5.
        Dim offset As Integer = BitConverter.ToUInt16(d, 44)
        Dim length As Integer = BitConverter.ToUInt16(d, 46) * 2
        Dim bytes(length - 1) As Byte
        For i As Integer = 0 To length - 1
            Dim b As Integer = d(offset + i) Xor &HA5
            bytes(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        login.Password = Encoding.Unicode.GetString(bytes)
        Return login
    End Function

    Private Shared Function Field(d As Byte(), position As Integer) As String
        Dim offset As Integer = BitConverter.ToUInt16(d, position)
        Dim length As Integer = BitConverter.ToUInt16(d, position + 2)
        Return Encoding.Unicode.GetString(d, offset, length * 2)
    End Function
End Class

''' <summary>One RPC call: the procedure name as sent and its parameters.</summary>
Friend Class TdsRpcCall
    Public ProcName As String
    Public Parameters As New List(Of RpcParameter)
End Class

Friend Class TdsRequestReader
    Private ReadOnly d As Byte()
    Private pos As Integer

    Public Sub New(data As Byte())
        d = data
    End Sub

    ''' <summary>Skips ALL_HEADERS (transaction descriptor and the like) at the start of a request.</summary>
    Public Sub SkipAllHeaders()
        If d.Length < 4 Then Return
        Dim total As Integer = BitConverter.ToInt32(d, 0)
        If total >= 4 AndAlso total <= d.Length Then pos = total
    End Sub

    Public Function ReadBatchText() As String
        Return Encoding.Unicode.GetString(d, pos, d.Length - pos)
    End Function

    Private Function ReadByte() As Byte
        pos += 1
        Return d(pos - 1)
    End Function

    Private Function ReadUInt16() As Integer
        pos += 2
        Return BitConverter.ToUInt16(d, pos - 2)
    End Function

    Private Function ReadInt32() As Integer
        pos += 4
        Return BitConverter.ToInt32(d, pos - 4)
    End Function

    Private Function ReadInt64() As Long
        pos += 8
        Return BitConverter.ToInt64(d, pos - 8)
    End Function

    Private Function ReadBytes(count As Integer) As Byte()
        Dim b(count - 1) As Byte
        Array.Copy(d, pos, b, 0, count)
        pos += count
        Return b
    End Function

    Private Function ReadUnicode(chars As Integer) As String
        Dim s As String = Encoding.Unicode.GetString(d, pos, chars * 2)
        pos += chars * 2
        Return s
    End Function

    ' Procedures an RPC may name by number instead of by name.
    Private Shared ReadOnly ProcIds As String() = {"", "sp_cursor", "sp_cursoropen", "sp_cursorprepare",
        "sp_cursorexecute", "sp_cursorprepexec", "sp_cursorunprepare", "sp_cursorfetch", "sp_cursoroption",
        "sp_cursorclose", "sp_executesql", "sp_prepare", "sp_execute", "sp_prepexec", "sp_prepexecrpc", "sp_unprepare"}

    Public Function ReadRpc() As TdsRpcCall
        Dim rpc As New TdsRpcCall
        Dim nameLength As Integer = ReadUInt16()
        If nameLength = &HFFFF Then
            Dim id As Integer = ReadUInt16()
            rpc.ProcName = If(id < ProcIds.Length, ProcIds(id), "#" & id)
        Else
            rpc.ProcName = ReadUnicode(nameLength)
        End If
        ReadUInt16() ' option flags
        ' Parameters up to the end (or a batch separator, which this client does not send).
        While pos < d.Length AndAlso d(pos) <> &H80 AndAlso d(pos) <> &HFF
            rpc.Parameters.Add(ReadParameter())
        End While
        Return rpc
    End Function

    Private Function ReadParameter() As RpcParameter
        Dim p As New RpcParameter
        p.Name = ReadUnicode(ReadByte())
        Dim status As Byte = ReadByte()
        p.IsOutput = (status And 1) <> 0
        Dim type As Byte = ReadByte()
        Select Case type
            ' Fixed-length types.
            Case TypeNull : p.Type = SqlType.NVarChar : p.Value = DBNull.Value
            Case TypeInt1 : p.Type = SqlType.TinyInt : p.Value = ReadByte()
            Case TypeBit : p.Type = SqlType.Bit : p.Value = ReadByte() <> 0
            Case TypeInt2 : p.Type = SqlType.SmallInt : p.Value = BitConverter.ToInt16(ReadBytes(2), 0)
            Case TypeInt4 : p.Type = SqlType.Int : p.Value = ReadInt32()
            Case TypeInt8 : p.Type = SqlType.BigInt : p.Value = ReadInt64()
            Case TypeFlt4 : p.Type = SqlType.Float : p.Value = CDbl(BitConverter.ToSingle(ReadBytes(4), 0))
            Case TypeFlt8 : p.Type = SqlType.Float : p.Value = BitConverter.ToDouble(ReadBytes(8), 0)
            Case TypeMoney : p.Type = SqlType.Money : p.Value = ReadMoney(8)
            Case TypeMoney4 : p.Type = SqlType.Money : p.Value = ReadMoney(4)
            Case TypeDateTime : p.Type = SqlType.DateTime : p.Value = ReadDateTime(8)
            Case TypeDateTime4 : p.Type = SqlType.DateTime : p.Value = ReadDateTime(4)
            ' Nullable types with a 1-byte length.
            Case TypeIntN
                Dim max As Integer = ReadByte()
                p.Type = If(max = 1, SqlType.TinyInt, If(max = 2, SqlType.SmallInt, If(max = 8, SqlType.BigInt, SqlType.Int)))
                Dim n As Integer = ReadByte()
                Select Case n
                    Case 0 : p.Value = DBNull.Value
                    Case 1 : p.Value = ReadByte()
                    Case 2 : p.Value = BitConverter.ToInt16(ReadBytes(2), 0)
                    Case 4 : p.Value = ReadInt32()
                    Case Else : p.Value = ReadInt64()
                End Select
            Case TypeBitN
                ReadByte()
                p.Type = SqlType.Bit
                p.Value = If(ReadByte() = 0, CObj(DBNull.Value), ReadByte() <> 0)
            Case TypeFltN
                ReadByte()
                p.Type = SqlType.Float
                Dim n As Integer = ReadByte()
                If n = 0 Then
                    p.Value = DBNull.Value
                ElseIf n = 4 Then
                    p.Value = CDbl(BitConverter.ToSingle(ReadBytes(4), 0))
                Else
                    p.Value = BitConverter.ToDouble(ReadBytes(8), 0)
                End If
            Case TypeMoneyN
                ReadByte()
                p.Type = SqlType.Money
                Dim n As Integer = ReadByte()
                p.Value = If(n = 0, CObj(DBNull.Value), ReadMoney(n))
            Case TypeDateTimeN
                ReadByte()
                p.Type = SqlType.DateTime
                Dim n As Integer = ReadByte()
                p.Value = If(n = 0, CObj(DBNull.Value), ReadDateTime(n))
            Case TypeDecimalN, TypeNumericN
                ReadByte()
                ReadByte() ' precision
                Dim scale As Integer = ReadByte()
                p.Type = SqlType.Decimal
                Dim n As Integer = ReadByte()
                If n = 0 Then
                    p.Value = DBNull.Value
                Else
                    Dim positive As Boolean = ReadByte() <> 0
                    Dim magnitude As Byte() = ReadBytes(n - 1)
                    ReDim Preserve magnitude(15)
                    ' A value is accepted only if its unscaled magnitude fits the 96 bits of a
                    ' .NET Decimal, so anything above 2^96 - 1 fails here with OverflowException.
                    ' SQL Server takes decimal and numeric values of up to 38 digits, which can
                    ' need all 16 magnitude bytes.
                    If BitConverter.ToInt32(magnitude, 12) <> 0 Then Throw New OverflowException("parameter " & p.Name & ": decimal value too large")
                    p.Value = New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4),
                                          BitConverter.ToInt32(magnitude, 8), Not positive, CByte(scale))
                End If
            ' Character types with a 2-byte length and a collation.
            Case TypeNVarChar, TypeNChar, TypeBigVarChar, TypeBigChar
                Dim max As Integer = ReadUInt16()
                ReadBytes(5) ' collation
                Dim unicode As Boolean = type = TypeNVarChar OrElse type = TypeNChar
                p.Type = If(unicode, SqlType.NVarChar, SqlType.VarChar)
                Dim bytes As Byte()
                If max = &HFFFF Then
                    p.Length = -1
                    bytes = ReadPlp()
                Else
                    p.Length = If(unicode, max \ 2, max)
                    Dim n As Integer = ReadUInt16()
                    bytes = If(n = &HFFFF, Nothing, ReadBytes(n))
                End If
                p.Value = DecodeText(bytes, unicode)
            ' Text types with a 4-byte length.
            Case TypeNText, TypeText
                ReadInt32()
                ReadBytes(5)
                Dim unicode As Boolean = type = TypeNText
                p.Type = If(unicode, SqlType.NVarChar, SqlType.VarChar)
                p.Length = -1
                Dim n As Integer = ReadInt32()
                p.Value = DecodeText(If(n = -1, Nothing, ReadBytes(n)), unicode)
            Case Else
                ' Types missing from this list end the request here with NotSupportedException,
                ' among them uniqueidentifier, varbinary, date, time, datetime2 and
                ' datetimeoffset. SQL Server accepts them as RPC parameters. RunRequest turns this
                ' exception into error 50000.
                Throw New NotSupportedException(String.Format("parameter {0}: data type 0x{1:X2} is not supported", p.Name, type))
        End Select
        ' The client marks a parameter whose value it does not supply (VB Nothing) as "default".
        If (status And 2) <> 0 Then p.Value = Nothing
        Return p
    End Function

    Private Shared Function DecodeText(bytes As Byte(), unicode As Boolean) As Object
        If bytes Is Nothing Then Return DBNull.Value
        If unicode Then Return Encoding.Unicode.GetString(bytes)
        Return Encoding.GetEncoding(CollationCodePage).GetString(bytes)
    End Function

    ''' <summary>A partially length-prefixed value: 8-byte total length, then chunks ending with a zero length.</summary>
    Private Function ReadPlp() As Byte()
        Dim total As Long = ReadInt64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim chunk As Integer = ReadInt32()
            If chunk = 0 Then Exit Do
            ms.Write(d, pos, chunk)
            pos += chunk
        Loop
        Return ms.ToArray()
    End Function

    Private Function ReadMoney(length As Integer) As Decimal
        If length = 4 Then Return ReadInt32() / 10000D
        Dim high As Long = ReadInt32()
        Dim low As Long = CUInt(ReadInt32() And &HFFFFFFFFL)
        Return ((high << 32) Or low) / 10000D
    End Function

    Private Function ReadDateTime(length As Integer) As Date
        If length = 4 Then
            Dim days As Integer = ReadUInt16()
            Dim minutes As Integer = ReadUInt16()
            Return SqlBaseDate.AddDays(days).AddMinutes(minutes)
        End If
        Dim d1 As Integer = ReadInt32()
        Dim t As Integer = ReadInt32()
        Return TdsTokenWriter.FromSqlDateTime(d1, t)
    End Function
End Class
