' Report of the functions each user group has. Reads table GroupAccessLevels (GroupName,
' systemName, procedureName); formula fields Firm, ReportTitle and UserID.
Public Class rptGroupAccessLevels
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New("GroupAccessLevels", "Firm", "ReportTitle", "UserID")
    End Sub

End Class
