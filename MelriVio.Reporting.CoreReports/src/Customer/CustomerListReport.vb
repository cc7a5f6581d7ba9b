Imports CrystalDecisions.CrystalReports.Engine

Namespace Customer

''' <summary>Report document bound to the embedded CustomerListReport.rpt layout.</summary>
Public Class CustomerListReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "CustomerListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.CustomerListReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
