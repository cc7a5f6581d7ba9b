Imports CrystalDecisions.CrystalReports.Engine

Namespace Customer

''' <summary>Report document bound to the embedded OutstandingChargedInvoiceReport.rpt layout.</summary>
Public Class OutstandingChargedInvoiceReport
    Inherits ReportClass

    Public Sub New()
        ' FullResourceName must equal the manifest name of the embedded .rpt file, or the layout
        ' cannot be found when the report loads.
        ResourceName = "OutstandingChargedInvoiceReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.OutstandingChargedInvoiceReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
