Imports CrystalDecisions.CrystalReports.Engine

''' <summary>Report document bound to the embedded ReconciliationReport.rpt layout.</summary>
Public Class ReconciliationReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "ReconciliationReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.ReconciliationReport.rpt"
        NewGenerator = True
    End Sub

End Class
