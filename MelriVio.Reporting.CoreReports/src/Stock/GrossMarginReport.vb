Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock

''' <summary>Report document bound to the embedded GrossMarginReport.rpt layout.</summary>
Public Class GrossMarginReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "GrossMarginReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.GrossMarginReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
