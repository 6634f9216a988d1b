' Part of the SQL Server stand-in (see Program.vb), not SQL Server.
' What one batch or RPC call of a session gives back, in order: the TDS layer turns each item
' into its tokens (COLMETADATA/ROW, DONE/DONEINPROC/DONEPROC, ERROR, INFO, ENVCHANGE,
' RETURNSTATUS, RETURNVALUE).

''' <summary>SQL Server types the stand-in sends to clients.</summary>
Public Enum SqlType
    Int
    BigInt
    SmallInt
    TinyInt
    Bit
    Float
    [Decimal]
    Money
    DateTime
    NVarChar
    VarChar
End Enum

Public Class ColumnInfo
    Public Name As String
    Public Type As SqlType
    ''' <summary>For NVarChar/VarChar: the declared length in characters (-1 or 0 = max).</summary>
    Public Length As Integer = 4000
    Public Nullable As Boolean = True
    Public Precision As Byte = 18
    Public Scale As Byte = 0
End Class

Public MustInherit Class BatchItem
End Class

''' <summary>A result set; values are DBNull or Integer, Long, Short, Byte, Boolean, Double, Decimal, Date, String.</summary>
Public Class ResultSetItem
    Inherits BatchItem
    Public Columns As New List(Of ColumnInfo)
    Public Rows As New List(Of Object())
End Class

''' <summary>End of a statement. RowCount Nothing = no count (SET NOCOUNT ON or a statement without one).
''' InProc = the statement ran inside a procedure or EXEC (DONEINPROC).</summary>
Public Class DoneItem
    Inherits BatchItem
    Public RowCount As Long?
    Public InProc As Boolean
    Public IsSelect As Boolean
End Class

Public Class ErrorItem
    Inherits BatchItem
    Public Number As Integer
    Public State As Byte = 1
    Public Severity As Byte = 16
    Public Message As String
    Public ProcName As String = ""
    Public LineNumber As Integer = 1
End Class

''' <summary>An informational message (PRINT, DBCC, backup progress).</summary>
Public Class InfoItem
    Inherits BatchItem
    Public Number As Integer
    Public Severity As Byte = 0
    Public Message As String
End Class

''' <summary>The session's database changed (USE).</summary>
Public Class DatabaseChangedItem
    Inherits BatchItem
    Public NewDatabase As String
    Public OldDatabase As String
End Class

Public Class ReturnStatusItem
    Inherits BatchItem
    Public Value As Integer
End Class

Public Class OutputParameterItem
    Inherits BatchItem
    Public Name As String
    Public Type As SqlType
    Public Value As Object
End Class

''' <summary>One parameter of an RPC call as it came off the wire (name with its @).</summary>
Public Class RpcParameter
    Public Name As String
    Public Type As SqlType
    Public Length As Integer
    Public Value As Object
    Public IsOutput As Boolean
End Class
