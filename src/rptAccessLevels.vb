' Report of the functions of each system. Reads table AccessLevels (systemName,
' procedureName); formula fields Firm, ReportTitle and UserID.
Public Class rptAccessLevels
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New("AccessLevels", "Firm", "ReportTitle", "UserID")
    End Sub

End Class
