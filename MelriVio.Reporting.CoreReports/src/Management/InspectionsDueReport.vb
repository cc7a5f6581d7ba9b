Imports CrystalDecisions.CrystalReports.Engine

Namespace Management

''' <summary>Report document bound to the embedded InspectionsDueReport.rpt layout.</summary>
Public Class InspectionsDueReport
    Inherits ReportClass

    Public Sub New()
        ' ResourceName is the short file name, and FullResourceName is the namespace-qualified
        ' manifest name of the same embedded InspectionsDueReport layout.
        ResourceName = "InspectionsDueReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.InspectionsDueReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
