Imports CrystalDecisions.CrystalReports.Engine

''' <summary>Report document bound to the embedded CategoryListReport.rpt layout.</summary>
Public Class CategoryListReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "CategoryListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.CategoryListReport.rpt"
        NewGenerator = True
    End Sub

End Class
