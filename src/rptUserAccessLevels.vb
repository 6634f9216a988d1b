' Report of the functions each user may use. Reads table UserAccessLevels (UserId, UserName,
' systemName, procedureName); formula fields Firm, ReportTitle and UserID.
Public Class rptUserAccessLevels
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New("UserAccessLevels", "Firm", "ReportTitle", "UserID")
    End Sub

End Class
