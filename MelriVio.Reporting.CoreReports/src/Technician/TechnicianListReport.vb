Imports CrystalDecisions.CrystalReports.Engine

Namespace Technician

''' <summary>Report document bound to the embedded TechnicianListReport.rpt layout.</summary>
Public Class TechnicianListReport
    Inherits ReportClass

    ''' <summary>
    ''' Sets the short and fully qualified names of the embedded TechnicianListReport.rpt resource,
    ''' which the ReportClass uses to load its layout.
    ''' </summary>
    Public Sub New()
        ResourceName = "TechnicianListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.TechnicianListReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
