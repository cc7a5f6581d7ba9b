Imports CrystalDecisions.CrystalReports.Engine

''' <summary>Report document bound to the embedded ServiceItemHistoryReport.rpt layout.</summary>
Public Class ServiceItemHistoryReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "ServiceItemHistoryReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.ServiceItemHistoryReport.rpt"
        NewGenerator = True
    End Sub

End Class
