Imports CrystalDecisions.CrystalReports.Engine

''' <summary>Report document bound to the embedded LabourCodeReport.rpt layout.</summary>
Public Class LabourCodeReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "LabourCodeReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.LabourCodeReport.rpt"
        NewGenerator = True
    End Sub

End Class
