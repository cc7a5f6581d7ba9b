Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock

''' <summary>Report document bound to the embedded LocationListReport.rpt layout.</summary>
Public Class LocationListReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "LocationListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.LocationListReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
