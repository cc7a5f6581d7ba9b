Imports CrystalDecisions.CrystalReports.Engine

Namespace Management

''' <summary>Report document bound to the embedded VoidListReport.rpt layout.</summary>
Public Class VoidListReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "VoidListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.VoidListReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
