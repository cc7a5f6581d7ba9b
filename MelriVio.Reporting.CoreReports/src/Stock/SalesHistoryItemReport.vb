Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock

''' <summary>Report document bound to the embedded SalesHistoryItemReport.rpt layout.</summary>
Public Class SalesHistoryItemReport
    Inherits ReportClass

    ''' <summary>
    ''' Both names point to the embedded SalesHistoryItemReport.rpt layout; the full name leaves out
    ''' the Stock namespace.
    ''' </summary>
    Public Sub New()
        ResourceName = "SalesHistoryItemReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.SalesHistoryItemReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
