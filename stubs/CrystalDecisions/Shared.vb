' Stands in for Crystal Reports' CrystalDecisions.Shared namespace. A plain stand-in, not a
' renderer. The screens import the namespace and use nothing in it; one type keeps the import
' valid.

Namespace [Shared]

    Public Enum ExportFormatType
        NoFormat = 0
    End Enum

End Namespace
