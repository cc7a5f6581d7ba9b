Imports CrystalDecisions.CrystalReports.Engine

''' <summary>Report document bound to the embedded ReceiptReport.rpt layout.</summary>
Public Class ReceiptReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "ReceiptReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.ReceiptReport.rpt"
        NewGenerator = True
    End Sub

End Class
