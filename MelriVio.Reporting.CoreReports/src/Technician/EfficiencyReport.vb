Imports CrystalDecisions.CrystalReports.Engine

Namespace Technician

''' <summary>Report document bound to the embedded EfficiencyReport.rpt layout.</summary>
Public Class EfficiencyReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "EfficiencyReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.EfficiencyReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
