Imports CrystalDecisions.CrystalReports.Engine

Namespace Customer

''' <summary>Report document bound to the embedded AccountHistoryReport.rpt layout.</summary>
Public Class AccountHistoryReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "AccountHistoryReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.AccountHistoryReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
