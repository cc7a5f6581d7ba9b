Imports CrystalDecisions.CrystalReports.Engine

Namespace Other

''' <summary>Report document bound to the embedded OtherListReport.rpt layout.</summary>
Public Class OtherListReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "OtherListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.OtherListReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
