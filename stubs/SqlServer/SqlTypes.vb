' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' SQL Server types as the engine keeps them, and the conversions between them.
'
' Values travel through the engine in their storage form, the form SQLite holds: Long for the
' integer types and bit, Double for float, real, decimal and money, String for the character
' types, and String "yyyy-MM-dd HH:mm:ss.fff" for datetime (so that stored values sort and compare
' as text). Only result rows and output parameters are turned into client values.

''' <summary>A statement-level error as SQL Server reports it; the batch goes on after it.</summary>
Friend Class TsqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Byte
    Public ReadOnly State As Byte
    Public LineNumber As Integer

    Public Sub New(ByVal number As Integer, ByVal message As String, Optional ByVal severity As Byte = 16, Optional ByVal state As Byte = 1)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
        Me.State = state
    End Sub
End Class

''' <summary>A declared type: base name (lower case), length in characters (-1 = max), precision and scale.</summary>
Friend Class TypeInfo
    Public ReadOnly Name As String
    Public ReadOnly Length As Integer
    Public ReadOnly Precision As Integer
    Public ReadOnly Scale As Integer

    Public Sub New(ByVal name As String, Optional ByVal length As Integer = 0, Optional ByVal precision As Integer = 0, Optional ByVal scale As Integer = 0)
        Me.Name = name.ToLowerInvariant()
        Me.Length = length
        Me.Precision = precision
        Me.Scale = scale
    End Sub

    Public Shared ReadOnly Int As New TypeInfo("int")
    Public Shared ReadOnly BigInt As New TypeInfo("bigint")
    Public Shared ReadOnly Bit As New TypeInfo("bit")
    Public Shared ReadOnly Float As New TypeInfo("float")
    Public Shared ReadOnly DateTime As New TypeInfo("datetime")
    Public Shared ReadOnly Identity As New TypeInfo("numeric", 0, 38, 0)
    Public Shared ReadOnly SysName As New TypeInfo("nvarchar", 128)

    Public Shared Function NVarChar(ByVal length As Integer) As TypeInfo
        Return New TypeInfo("nvarchar", If(length = 0, 1, length))
    End Function

    Public ReadOnly Property IsString() As Boolean
        Get
            Select Case Name
                Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "uniqueidentifier"
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsUnicode() As Boolean
        Get
            Return Name = "nchar" OrElse Name = "nvarchar" OrElse Name = "ntext"
        End Get
    End Property

    Public ReadOnly Property IsFixedString() As Boolean
        Get
            Return Name = "char" OrElse Name = "nchar"
        End Get
    End Property

    Public ReadOnly Property IsInteger() As Boolean
        Get
            Select Case Name
                Case "bigint", "int", "smallint", "tinyint", "bit"
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsExact() As Boolean
        Get
            Select Case Name
                Case "decimal", "numeric", "money", "smallmoney"
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property IsNumeric() As Boolean
        Get
            Return IsInteger OrElse IsExact OrElse Name = "float" OrElse Name = "real"
        End Get
    End Property

    Public ReadOnly Property IsDate() As Boolean
        Get
            Return Name = "datetime" OrElse Name = "smalldatetime" OrElse Name = "date" OrElse Name = "datetime2"
        End Get
    End Property

    ''' <summary>SQL Server's data type precedence: the higher one wins in an expression.</summary>
    Public ReadOnly Property Rank() As Integer
        Get
            Select Case Name
                Case "datetime2" : Return 30
                Case "datetime" : Return 29
                Case "smalldatetime" : Return 28
                Case "date" : Return 27
                Case "float" : Return 26
                Case "real" : Return 25
                Case "decimal", "numeric" : Return 24
                Case "money" : Return 23
                Case "smallmoney" : Return 22
                Case "bigint" : Return 21
                Case "int" : Return 20
                Case "smallint" : Return 19
                Case "tinyint" : Return 18
                Case "bit" : Return 17
                Case "ntext" : Return 14
                Case "text" : Return 13
                Case "nvarchar" : Return 12
                Case "nchar" : Return 11
                Case "varchar" : Return 10
                Case "char" : Return 9
            End Select
            ' uniqueidentifier falls to 5 here and counts as a string in Higher, so with nvarchar
            ' it yields nvarchar, unlike SQL Server, where uniqueidentifier outranks every
            ' character type.
            Return 5
        End Get
    End Property

    ''' <summary>The column type SQLite stores this type under.</summary>
    Public ReadOnly Property StorageDeclaration() As String
        Get
            If IsInteger Then Return "INTEGER"
            If IsNumeric Then Return "REAL"
            If IsDate Then Return "TEXT"
            Return "TEXT COLLATE CI"
        End Get
    End Property

    Public ReadOnly Property WireType() As SqlType
        Get
            Select Case Name
                Case "int" : Return SqlType.Int
                Case "bigint" : Return SqlType.BigInt
                Case "smallint" : Return SqlType.SmallInt
                Case "tinyint" : Return SqlType.TinyInt
                Case "bit" : Return SqlType.Bit
                Case "float", "real" : Return SqlType.Float
                Case "decimal", "numeric" : Return SqlType.Decimal
                Case "money", "smallmoney" : Return SqlType.Money
                Case "datetime", "smalldatetime", "date", "datetime2" : Return SqlType.DateTime
                Case "nchar", "nvarchar", "ntext" : Return SqlType.NVarChar
            End Select
            Return SqlType.VarChar
        End Get
    End Property

    Public Function ToColumnInfo(ByVal columnName As String, ByVal nullable As Boolean) As ColumnInfo
        Dim c As New ColumnInfo With {.Name = columnName, .Type = WireType, .Nullable = nullable}
        Select Case c.Type
            Case SqlType.NVarChar, SqlType.VarChar
                If Name = "text" OrElse Name = "ntext" Then
                    c.Length = -1
                ElseIf Name = "uniqueidentifier" Then
                    c.Length = 36
                Else
                    c.Length = If(Length = 0, 1, Length)
                End If
            Case SqlType.Decimal
                c.Precision = CByte(If(Precision = 0, 18, Precision))
                c.Scale = CByte(Scale)
            Case SqlType.Money
                c.Precision = 19
                c.Scale = 4
        End Select
        Return c
    End Function

    ''' <summary>The type a ScriptDom data type names. Strings without a length get defaultLength
    ''' (1 in declarations, 30 in CAST and CONVERT).</summary>
    Public Shared Function FromDataType(ByVal dt As DataTypeReference, ByVal defaultLength As Integer) As TypeInfo
        If TypeOf dt Is SqlDataTypeReference Then
            Dim s As SqlDataTypeReference = DirectCast(dt, SqlDataTypeReference)
            Dim args As New List(Of Integer)
            For Each p As Literal In s.Parameters
                If TypeOf p Is MaxLiteral Then
                    args.Add(-1)
                Else
                    args.Add(Integer.Parse(p.Value, CultureInfo.InvariantCulture))
                End If
            Next
            Dim name As String = s.SqlDataTypeOption.ToString().ToLowerInvariant()
            Select Case name
                Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary"
                    Return New TypeInfo(name, If(args.Count > 0, args(0), defaultLength))
                Case "decimal", "numeric"
                    Return New TypeInfo(name, 0, If(args.Count > 0, args(0), 18), If(args.Count > 1, args(1), 0))
                Case "float"
                    If args.Count > 0 AndAlso args(0) <= 24 Then Return New TypeInfo("real")
                    Return New TypeInfo("float")
                Case "money"
                    Return New TypeInfo("money", 0, 19, 4)
                Case "smallmoney"
                    Return New TypeInfo("smallmoney", 0, 10, 4)
                Case "int", "bigint", "smallint", "tinyint", "bit", "real", "datetime", "smalldatetime", "date", "datetime2", "text", "ntext", "uniqueidentifier"
                    Return New TypeInfo(name)
            End Select
            ' Types such as time, datetimeoffset, smallint-like aliases of user types or xml end
            ' here in error 2715, unlike SQL Server, which knows them.
            Throw New TsqlError(2715, "Column, parameter, or variable: Cannot find data type " & name & ".")
        End If
        Dim typeName As String = dt.Name.BaseIdentifier.Value
        If String.Equals(typeName, "sysname", StringComparison.OrdinalIgnoreCase) Then Return SysName
        Throw New TsqlError(2715, "Column, parameter, or variable: Cannot find data type " & typeName & ".")
    End Function

    ''' <summary>The type of a value a client sent (RPC parameter).</summary>
    Public Shared Function FromWire(ByVal t As SqlType, ByVal length As Integer) As TypeInfo
        Select Case t
            Case SqlType.Int : Return New TypeInfo("int")
            Case SqlType.BigInt : Return New TypeInfo("bigint")
            Case SqlType.SmallInt : Return New TypeInfo("smallint")
            Case SqlType.TinyInt : Return New TypeInfo("tinyint")
            Case SqlType.Bit : Return New TypeInfo("bit")
            Case SqlType.Float : Return New TypeInfo("float")
            Case SqlType.Decimal : Return New TypeInfo("decimal", 0, 38, 10)
            Case SqlType.Money : Return New TypeInfo("money", 0, 19, 4)
            Case SqlType.DateTime : Return New TypeInfo("datetime")
            Case SqlType.VarChar : Return New TypeInfo("varchar", If(length <= 0, -1, length))
        End Select
        Return New TypeInfo("nvarchar", If(length <= 0, -1, length))
    End Function

    ''' <summary>The higher of two types by precedence (for +, CASE, COALESCE, comparisons).</summary>
    Public Shared Function Higher(ByVal a As TypeInfo, ByVal b As TypeInfo) As TypeInfo
        If a.IsString AndAlso b.IsString Then
            Dim name As String = If(a.IsUnicode OrElse b.IsUnicode, "nvarchar", "varchar")
            Dim len As Integer = If(a.Length = -1 OrElse b.Length = -1, -1, Math.Max(a.Length, b.Length))
            Return New TypeInfo(name, len)
        End If
        Return If(b.Rank > a.Rank, b, a)
    End Function
End Class

Friend Module Conv
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Const StoredDateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
    Private ReadOnly BaseDate As New Date(1900, 1, 1)
    Private ReadOnly MonthNames As String() = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}

    Public Function IsNull(ByVal v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ''' <summary>A client value (RPC parameter) in storage form.</summary>
    Public Function FromClient(ByVal v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        Select Case True
            Case TypeOf v Is Boolean : Return If(CBool(v), 1L, 0L)
            Case TypeOf v Is Integer, TypeOf v Is Short, TypeOf v Is Byte, TypeOf v Is Long, TypeOf v Is SByte, TypeOf v Is UShort, TypeOf v Is UInteger
                Return Convert.ToInt64(v)
            Case TypeOf v Is Double, TypeOf v Is Single, TypeOf v Is Decimal
                Return Convert.ToDouble(v)
            Case TypeOf v Is Date : Return FormatStored(CDate(v))
            Case TypeOf v Is Guid : Return v.ToString()
            Case TypeOf v Is Byte() : Return v
        End Select
        Return Convert.ToString(v, Inv)
    End Function

    ''' <summary>The type name of a storage value whose declared type is unknown.</summary>
    Public Function RuntimeType(ByVal v As Object) As TypeInfo
        If TypeOf v Is Long OrElse TypeOf v Is Integer Then Return TypeInfo.BigInt
        If TypeOf v Is Double Then Return TypeInfo.Float
        Return New TypeInfo("nvarchar", -1)
    End Function

    Public Function FormatStored(ByVal d As Date) As String
        Return d.ToString(StoredDateFormat, Inv)
    End Function

    Public Function ParseStored(ByVal s As String) As Date
        Dim d As Date
        If Date.TryParseExact(s, StoredDateFormat, Inv, DateTimeStyles.None, d) Then Return d
        Return ParseDate(s)
    End Function

    Private ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd",
        "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.fff",
        "yyyy-MM-dd HH:mm:ss.FFFFFFF", "MMM d yyyy h:mmtt", "MMM d yyyy hh:mmtt", "MMM d yyyy h:mm:ss:ffftt"}

    ''' <summary>A date written as text, in the forms SQL Server reads without a style.</summary>
    Public Function ParseDate(ByVal s As String) As Date
        Dim t As String = s.Trim()
        Dim d As Date
        If Date.TryParseExact(t, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Dim squeezed As String = System.Text.RegularExpressions.Regex.Replace(t, "\s+", " ")
        If Date.TryParseExact(squeezed, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        If Date.TryParse(t, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Throw New TsqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    ''' <summary>SQL Server's float-to-text form (style 0): six significant digits, e.g. 8, -1,
    ''' 0.5, 1.23457e+006.</summary>
    Public Function FloatToText(ByVal d As Double) As String
        If d = 0 Then Return "0"
        Dim e As String = d.ToString("E5", Inv)
        Dim pos As Integer = e.IndexOf("E"c)
        Dim mantissa As String = e.Substring(0, pos)
        Dim exponent As Integer = Integer.Parse(e.Substring(pos + 1), Inv)
        If exponent < -4 OrElse exponent >= 6 Then
            If mantissa.Contains("."c) Then mantissa = mantissa.TrimEnd("0"c).TrimEnd("."c)
            Return mantissa & "e" & If(exponent < 0, "-", "+") & Math.Abs(exponent).ToString("000", Inv)
        End If
        Dim rounded As Double = Double.Parse(e, Inv)
        Dim text As String = rounded.ToString("F" & Math.Max(0, 5 - exponent).ToString(Inv), Inv)
        If text.Contains("."c) Then text = text.TrimEnd("0"c).TrimEnd("."c)
        Return text
    End Function

    ''' <summary>A stored date as text in CONVERT's style 0 (mon dd yyyy hh:miAM).</summary>
    Public Function FormatDate(ByVal d As Date) As String
        Dim hour12 As Integer = d.Hour Mod 12
        If hour12 = 0 Then hour12 = 12
        Dim ampm As String = If(d.Hour < 12, "AM", "PM")
        Dim mon As String = MonthNames(d.Month - 1)
        Return mon & " " & d.Day.ToString(Inv).PadLeft(2) & " " & d.Year.ToString(Inv) & " " & hour12.ToString(Inv).PadLeft(2) & ":" & d.ToString("mm", Inv) & ampm
    End Function

    Private Function ConversionFailed(ByVal v As Object, ByVal src As TypeInfo, ByVal dst As TypeInfo) As TsqlError
        Return New TsqlError(245, "Conversion failed when converting the " & src.Name & " value '" & Convert.ToString(v, Inv) & "' to data type " & dst.Name & ".")
    End Function

    ''' <summary>CAST/CONVERT and implicit conversion of a storage value from src to dst.</summary>
    Public Function Cast(ByVal v As Object, ByVal src As TypeInfo, ByVal dst As TypeInfo) As Object
        If IsNull(v) Then Return DBNull.Value
        If TypeOf v Is Integer Then v = CLng(CInt(v))
        If TypeOf v Is Byte() Then Return v
        If dst.IsInteger Then
            Dim n As Long
            If TypeOf v Is Long Then
                n = CLng(v)
            ElseIf TypeOf v Is Double Then
                n = CLng(Math.Truncate(CDbl(v)))
            Else
                Dim s As String = CStr(v).Trim()
                If dst.Name = "bit" Then
                    If String.Equals(s, "true", StringComparison.OrdinalIgnoreCase) Then Return 1L
                    If String.Equals(s, "false", StringComparison.OrdinalIgnoreCase) Then Return 0L
                End If
                If src.IsDate Then
                    ' A source of type date also gives its day count here, unlike SQL Server,
                    ' which refuses an explicit conversion from date to int with error 529.
                    n = CLng(Math.Floor((ParseStored(s) - BaseDate).TotalDays))
                ElseIf Not Long.TryParse(s, NumberStyles.AllowLeadingSign Or NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, Inv, n) Then
                    Dim dbl As Double
                    If dst.Name = "bit" AndAlso Double.TryParse(s, NumberStyles.Float, Inv, dbl) Then Return If(dbl <> 0, 1L, 0L)
                    Throw ConversionFailed(v, src, dst)
                End If
            End If
            If dst.Name = "bit" Then Return If(n <> 0, 1L, 0L)
            Dim min As Long = Long.MinValue, max As Long = Long.MaxValue
            Select Case dst.Name
                Case "int" : min = Integer.MinValue : max = Integer.MaxValue
                Case "smallint" : min = Short.MinValue : max = Short.MaxValue
                Case "tinyint" : min = 0 : max = 255
            End Select
            If n < min OrElse n > max Then Throw New TsqlError(8115, "Arithmetic overflow error converting expression to data type " & dst.Name & ".")
            Return n
        End If
        If dst.IsNumeric Then
            Dim d As Double
            If TypeOf v Is Long Then
                d = CLng(v)
            ElseIf TypeOf v Is Double Then
                d = CDbl(v)
            ElseIf src.IsDate Then
                d = (ParseStored(CStr(v)) - BaseDate).TotalDays
            ElseIf Not Double.TryParse(CStr(v).Trim(), NumberStyles.Float, Inv, d) Then
                Throw New TsqlError(8114, "Error converting data type " & src.Name & " to " & dst.Name & ".")
            End If
            If dst.Name = "real" Then Return CDbl(CSng(d))
            ' Decimal and numeric are held as Double and rounded only to the scale, so digits past
            ' about fifteen are lost and a value wider than the precision passes, unlike SQL
            ' Server, which keeps them exactly and raises arithmetic overflow 8115.
            If dst.IsExact Then Return Math.Round(d, If(dst.Name.EndsWith("money"), 4, dst.Scale), MidpointRounding.AwayFromZero)
            Return d
        End If
        If dst.IsDate Then
            Dim d As Date
            If TypeOf v Is Long OrElse TypeOf v Is Double Then
                d = BaseDate.AddDays(Convert.ToDouble(v))
            ElseIf src.IsDate Then
                d = ParseStored(CStr(v))
            Else
                d = ParseDate(CStr(v))
            End If
            If dst.Name = "date" Then d = d.Date
            If dst.Name = "smalldatetime" Then d = New Date(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(If(d.Second >= 30, 1, 0))
            ' Datetime keeps whole milliseconds and any year, unlike SQL Server, which rounds
            ' datetime to .000, .003 or .007 seconds and rejects dates before 1753 as out of
            ' range.
            Return FormatStored(d)
        End If
        ' Character types.
        Dim text As String
        If TypeOf v Is Long Then
            text = CLng(v).ToString(Inv)
        ElseIf TypeOf v Is Double Then
            Dim d As Double = CDbl(v)
            If src.Name = "money" OrElse src.Name = "smallmoney" Then
                text = d.ToString("F2", Inv)
            ElseIf src.IsExact Then
                text = d.ToString("F" & src.Scale.ToString(Inv), Inv)
            ElseIf src.IsInteger Then
                text = CLng(d).ToString(Inv)
            Else
                text = FloatToText(d)
            End If
        ElseIf src.IsDate Then
            ' Every date type, date and datetime2 included, becomes style 0 text such as "Jan  1
            ' 2000 12:00AM" here, unlike SQL Server, which gives date and datetime2 as
            ' "yyyy-mm-dd" forms.
            text = FormatDate(ParseStored(CStr(v)))
        Else
            text = CStr(v)
        End If
        ' A number too long for the length is cut to its first characters here, unlike SQL Server,
        ' which gives "*" for char and varchar and raises arithmetic overflow for nchar and
        ' nvarchar.
        If dst.Length > 0 AndAlso text.Length > dst.Length Then text = text.Substring(0, dst.Length)
        If dst.IsFixedString AndAlso dst.Length > 0 Then text = text.PadRight(dst.Length)
        Return text
    End Function

    ''' <summary>A storage value as the client receives it for a column of type t.</summary>
    Public Function ToClient(ByVal v As Object, ByVal t As TypeInfo) As Object
        If IsNull(v) Then Return DBNull.Value
        Select Case t.WireType
            Case SqlType.Int, SqlType.BigInt, SqlType.SmallInt, SqlType.TinyInt, SqlType.Bit
                Dim n As Long
                If TypeOf v Is Long Then
                    n = CLng(v)
                Else
                    n = CLng(Cast(v, RuntimeType(v), If(t.Name = "bit", TypeInfo.Bit, TypeInfo.BigInt)))
                End If
                Select Case t.WireType
                    Case SqlType.Int : Return CInt(n)
                    Case SqlType.SmallInt : Return CShort(n)
                    Case SqlType.TinyInt : Return CByte(n)
                    Case SqlType.Bit : Return n <> 0
                End Select
                Return n
            Case SqlType.Float
                If TypeOf v Is Double Then Return CDbl(v)
                Return CDbl(Cast(v, RuntimeType(v), TypeInfo.Float))
            Case SqlType.Decimal, SqlType.Money
                If TypeOf v Is Long Then Return CDec(CLng(v))
                If TypeOf v Is Double Then Return Math.Round(CDec(CDbl(v)), If(t.WireType = SqlType.Money, 4, t.Scale))
                Return CDec(CDbl(Cast(v, RuntimeType(v), TypeInfo.Float)))
            Case SqlType.DateTime
                If TypeOf v Is String Then Return ParseStored(CStr(v))
                Return ParseStored(CStr(Cast(v, RuntimeType(v), TypeInfo.DateTime)))
        End Select
        If TypeOf v Is String Then Return v
        Return Convert.ToString(Cast(v, RuntimeType(v), New TypeInfo("nvarchar", -1)), Inv)
    End Function
End Module
