Imports CrystalDecisions.CrystalReports.Engine

''' <summary>Report document bound to the embedded CreditReport.rpt layout.</summary>
Public Class CreditReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "CreditReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.CreditReport.rpt"
        NewGenerator = True
    End Sub

End Class
