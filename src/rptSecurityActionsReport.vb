' Report of the privilege checks made for users. Reads table cmnSecurityActions; formula
' fields Firm, ReportTitle and UserID.
Public Class rptSecurityActionsReport
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Sub New()
        MyBase.New("cmnSecurityActions", "Firm", "ReportTitle", "UserID")
    End Sub

End Class
