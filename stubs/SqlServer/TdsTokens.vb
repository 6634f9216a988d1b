' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' The token stream of a server reply (TDS 7.2 and later): LOGINACK, ENVCHANGE, COLMETADATA, ROW,
' DONE/DONEPROC/DONEINPROC, ERROR, INFO, RETURNSTATUS and RETURNVALUE, with the data types the
' stand-in sends.
Imports System.Numerics

Friend Module TdsConst
    Public Const TokenColMetadata As Byte = &H81
    Public Const TokenRow As Byte = &HD1
    Public Const TokenDone As Byte = &HFD
    Public Const TokenDoneProc As Byte = &HFE
    Public Const TokenDoneInProc As Byte = &HFF
    Public Const TokenError As Byte = &HAA
    Public Const TokenInfo As Byte = &HAB
    Public Const TokenLoginAck As Byte = &HAD
    Public Const TokenEnvChange As Byte = &HE3
    Public Const TokenReturnStatus As Byte = &H79
    Public Const TokenReturnValue As Byte = &HAC

    Public Const DoneFinal As UShort = &H0
    Public Const DoneMore As UShort = &H1
    Public Const DoneError As UShort = &H2
    Public Const DoneCount As UShort = &H10
    Public Const DoneAttention As UShort = &H20

    ' Current-command values of DONE tokens; the client ignores the counts of SELECT ones.
    Public Const CmdSelect As UShort = &HC1
    Public Const CmdUpdate As UShort = &HC5
    Public Const CmdExecute As UShort = &HE0

    Public Const EnvDatabase As Byte = 1
    Public Const EnvPacketSize As Byte = 4
    Public Const EnvCollation As Byte = 7

    ' Data type codes.
    Public Const TypeNull As Byte = &H1F
    Public Const TypeInt1 As Byte = &H30
    Public Const TypeBit As Byte = &H32
    Public Const TypeInt2 As Byte = &H34
    Public Const TypeInt4 As Byte = &H38
    Public Const TypeDateTime4 As Byte = &H3A
    Public Const TypeFlt4 As Byte = &H3B
    Public Const TypeMoney As Byte = &H3C
    Public Const TypeDateTime As Byte = &H3D
    Public Const TypeFlt8 As Byte = &H3E
    Public Const TypeMoney4 As Byte = &H7A
    Public Const TypeInt8 As Byte = &H7F
    Public Const TypeIntN As Byte = &H26
    Public Const TypeBitN As Byte = &H68
    Public Const TypeDecimalN As Byte = &H6A
    Public Const TypeNumericN As Byte = &H6C
    Public Const TypeFltN As Byte = &H6D
    Public Const TypeMoneyN As Byte = &H6E
    Public Const TypeDateTimeN As Byte = &H6F
    Public Const TypeBigVarChar As Byte = &HA7
    Public Const TypeBigChar As Byte = &HAF
    Public Const TypeNVarChar As Byte = &HE7
    Public Const TypeNChar As Byte = &HEF
    Public Const TypeText As Byte = &H23
    Public Const TypeNText As Byte = &H63

    ''' <summary>The server collation, Arabic_CI_AS (LCID 0x0401, case-insensitive, accent-sensitive).</summary>
    Public ReadOnly Collation As Byte() = {&H1, &H4, &HD0, &H0, &H0}
    ''' <summary>The ANSI code page of that collation, for varchar data.</summary>
    Public Const CollationCodePage As Integer = 1256

    Public ReadOnly SqlBaseDate As New Date(1900, 1, 1)
End Module

''' <summary>Writes tokens into a little-endian buffer.</summary>
Friend Class TdsTokenWriter
    Private ReadOnly buffer As New MemoryStream
    Private ReadOnly w As New BinaryWriter(buffer, Encoding.Unicode)

    Public Function ToArray() As Byte()
        w.Flush()
        Return buffer.ToArray()
    End Function

    Private Sub WriteBVarChar(s As String)
        If s Is Nothing Then s = ""
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>Writes a token whose body starts with a 2-byte length.</summary>
    Private Sub WriteWithLength(token As Byte, body As Action(Of BinaryWriter))
        Using ms As New MemoryStream
            Using bw As New BinaryWriter(ms, Encoding.Unicode)
                body(bw)
                bw.Flush()
                w.Write(token)
                w.Write(CUShort(ms.Length))
                w.Write(ms.ToArray())
            End Using
        End Using
    End Sub

    Public Sub LoginAck(tdsVersion As UInteger)
        WriteWithLength(TokenLoginAck,
            Sub(bw)
                bw.Write(CByte(1)) ' interface: T-SQL
                bw.Write(CByte(tdsVersion >> 24))
                bw.Write(CByte((tdsVersion >> 16) And &HFF))
                bw.Write(CByte((tdsVersion >> 8) And &HFF))
                bw.Write(CByte(tdsVersion And &HFF))
                ' The interface, program name and version bytes are fixed here, while SQL Server
                ' reports its own name and its actual build in LOGINACK.
                Dim name As String = "Microsoft SQL Server"
                bw.Write(CByte(name.Length))
                bw.Write(Encoding.Unicode.GetBytes(name))
                bw.Write(New Byte() {16, 0, 7, 208}) ' version 16.0.2000
            End Sub)
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        WriteWithLength(TokenEnvChange,
            Sub(bw)
                bw.Write(type)
                bw.Write(CByte(newValue.Length))
                bw.Write(Encoding.Unicode.GetBytes(newValue))
                bw.Write(CByte(oldValue.Length))
                bw.Write(Encoding.Unicode.GetBytes(oldValue))
            End Sub)
    End Sub

    Public Sub EnvChangeCollation()
        WriteWithLength(TokenEnvChange,
            Sub(bw)
                bw.Write(EnvCollation)
                bw.Write(CByte(Collation.Length))
                bw.Write(Collation)
                bw.Write(CByte(0))
            End Sub)
    End Sub

    ''' <summary>ERROR (severity 11 and up) or INFO token.</summary>
    Public Sub Message(token As Byte, number As Integer, state As Byte, severity As Byte, text As String, procName As String, lineNumber As Integer)
        WriteWithLength(token,
            Sub(bw)
                bw.Write(number)
                bw.Write(state)
                bw.Write(severity)
                If text Is Nothing Then text = ""
                bw.Write(CUShort(text.Length))
                bw.Write(Encoding.Unicode.GetBytes(text))
                ' The server-name field is always empty here, while SQL Server fills it with its
                ' own server name in ERROR and INFO tokens.
                bw.Write(CByte(0)) ' server name
                If procName Is Nothing Then procName = ""
                bw.Write(CByte(procName.Length))
                bw.Write(Encoding.Unicode.GetBytes(procName))
                bw.Write(lineNumber)
            End Sub)
    End Sub

    Public Sub Done(token As Byte, status As UShort, curCmd As UShort, rowCount As Long)
        w.Write(token)
        w.Write(status)
        w.Write(curCmd)
        w.Write(rowCount)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        w.Write(TokenReturnStatus)
        w.Write(value)
    End Sub

    Public Sub ColMetadata(columns As List(Of ColumnInfo))
        w.Write(TokenColMetadata)
        w.Write(CUShort(columns.Count))
        For Each c In columns
            w.Write(0) ' user type
            ' Every column is declared nullable (and updatable unknown): the client reads a NOT NULL
            ' column as its fixed-length type, while these types are always sent with a length.
            w.Write(CUShort(&H9))
            WriteTypeInfo(c)
            WriteBVarChar(c.Name)
        Next
    End Sub

    Public Sub Row(columns As List(Of ColumnInfo), values As Object())
        w.Write(TokenRow)
        For i As Integer = 0 To columns.Count - 1
            WriteValue(columns(i), If(i < values.Length, values(i), DBNull.Value))
        Next
    End Sub

    Public Sub ReturnValue(ordinal As Integer, name As String, column As ColumnInfo, value As Object)
        w.Write(TokenReturnValue)
        w.Write(CUShort(ordinal))
        WriteBVarChar(name)
        w.Write(CByte(1)) ' output parameter
        w.Write(0) ' user type
        w.Write(CUShort(1)) ' nullable
        WriteTypeInfo(column)
        WriteValue(column, value)
    End Sub

    ''' <summary>True when a string column goes as nvarchar(max), with its value in chunks.</summary>
    Private Shared Function IsMax(c As ColumnInfo) As Boolean
        Return c.Length <= 0 OrElse c.Length > 4000
    End Function

    Private Shared Function DecimalLength(precision As Byte) As Byte
        If precision <= 9 Then Return 5
        If precision <= 19 Then Return 9
        If precision <= 28 Then Return 13
        Return 17
    End Function

    Private Sub WriteTypeInfo(c As ColumnInfo)
        Select Case c.Type
            Case SqlType.Int : w.Write(TypeIntN) : w.Write(CByte(4))
            Case SqlType.BigInt : w.Write(TypeIntN) : w.Write(CByte(8))
            Case SqlType.SmallInt : w.Write(TypeIntN) : w.Write(CByte(2))
            Case SqlType.TinyInt : w.Write(TypeIntN) : w.Write(CByte(1))
            Case SqlType.Bit : w.Write(TypeBitN) : w.Write(CByte(1))
            Case SqlType.Float : w.Write(TypeFltN) : w.Write(CByte(8))
            Case SqlType.Money : w.Write(TypeMoneyN) : w.Write(CByte(8))
            Case SqlType.DateTime : w.Write(TypeDateTimeN) : w.Write(CByte(8))
            Case SqlType.Decimal
                w.Write(TypeDecimalN)
                w.Write(DecimalLength(c.Precision))
                w.Write(c.Precision)
                w.Write(c.Scale)
            Case Else ' NVarChar, VarChar: both go as nvarchar
                ' Varchar columns go out as nvarchar here, while SQL Server describes them as
                ' BIGVARCHAR with single-byte data in the collation's code page.
                w.Write(TypeNVarChar)
                w.Write(If(IsMax(c), UShort.MaxValue, CUShort(c.Length * 2)))
                w.Write(Collation)
        End Select
    End Sub

    Private Sub WriteValue(c As ColumnInfo, value As Object)
        Dim isNull As Boolean = value Is Nothing OrElse value Is DBNull.Value
        Dim inv As CultureInfo = CultureInfo.InvariantCulture
        Select Case c.Type
            Case SqlType.Int, SqlType.BigInt, SqlType.SmallInt, SqlType.TinyInt, SqlType.Bit,
                 SqlType.Float, SqlType.Money, SqlType.DateTime, SqlType.Decimal
                If isNull Then
                    w.Write(CByte(0))
                    Return
                End If
        End Select
        Select Case c.Type
            Case SqlType.Int : w.Write(CByte(4)) : w.Write(Convert.ToInt32(value, inv))
            Case SqlType.BigInt : w.Write(CByte(8)) : w.Write(Convert.ToInt64(value, inv))
            Case SqlType.SmallInt : w.Write(CByte(2)) : w.Write(Convert.ToInt16(value, inv))
            Case SqlType.TinyInt : w.Write(CByte(1)) : w.Write(Convert.ToByte(value, inv))
            Case SqlType.Bit : w.Write(CByte(1)) : w.Write(CByte(If(Convert.ToBoolean(value, inv), 1, 0)))
            Case SqlType.Float : w.Write(CByte(8)) : w.Write(Convert.ToDouble(value, inv))
            Case SqlType.Money
                Dim units As Long = CLng(Decimal.Round(Convert.ToDecimal(value, inv) * 10000D))
                w.Write(CByte(8))
                w.Write(CInt(units >> 32))
                w.Write(CUInt(units And &HFFFFFFFFL))
            Case SqlType.DateTime
                Dim days As Integer, ticks As Integer
                ToSqlDateTime(Convert.ToDateTime(value, inv), days, ticks)
                w.Write(CByte(8))
                w.Write(days)
                w.Write(ticks)
            Case SqlType.Decimal
                Dim d As Decimal = Decimal.Round(Convert.ToDecimal(value, inv), c.Scale)
                Dim digits As String = Math.Abs(d).ToString("F" & c.Scale, inv).Replace(".", "")
                Dim magnitude As Byte() = BigInteger.Parse(digits, inv).ToByteArray()
                Dim size As Integer = DecimalLength(c.Precision) - 1
                Dim bytes(size - 1) As Byte
                Array.Copy(magnitude, bytes, Math.Min(size, magnitude.Length))
                w.Write(CByte(size + 1))
                w.Write(CByte(If(d < 0, 0, 1)))
                w.Write(bytes)
            Case Else
                If IsMax(c) Then
                    If isNull Then
                        w.Write(ULong.MaxValue)
                        Return
                    End If
                    Dim bytes As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, inv))
                    w.Write(CULng(bytes.Length))
                    If bytes.Length > 0 Then
                        w.Write(bytes.Length)
                        w.Write(bytes)
                    End If
                    w.Write(0) ' terminator
                Else
                    If isNull Then
                        w.Write(UShort.MaxValue)
                        Return
                    End If
                    Dim bytes As Byte() = Encoding.Unicode.GetBytes(Convert.ToString(value, inv))
                    w.Write(CUShort(bytes.Length))
                    w.Write(bytes)
                End If
        End Select
    End Sub

    ''' <summary>Days since 1900-01-01 and 1/300 seconds since midnight, rounded as SqlDateTime does.</summary>
    Public Shared Sub ToSqlDateTime(value As Date, ByRef days As Integer, ByRef ticks As Integer)
        ' Dates outside the datetime range, such as years before 1753, are converted without a
        ' check here, while SqlDateTime throws for them.
        Dim span As TimeSpan = value - SqlBaseDate
        days = span.Days
        Dim rest As Long = span.Ticks - CLng(days) * TimeSpan.TicksPerDay
        If rest < 0 Then
            days -= 1
            rest += TimeSpan.TicksPerDay
        End If
        ticks = CInt(Math.Truncate(rest / CDbl(TimeSpan.TicksPerMillisecond) * 0.3 + 0.5))
        If ticks > 25919999 Then
            ticks = 0
            days += 1
        End If
    End Sub

    Public Shared Function FromSqlDateTime(days As Integer, ticks As Integer) As Date
        Dim ms As Long = CLng(Math.Truncate(ticks / 0.3 + 0.5))
        Return SqlBaseDate.AddTicks(CLng(days) * TimeSpan.TicksPerDay + ms * TimeSpan.TicksPerMillisecond)
    End Function
End Class
