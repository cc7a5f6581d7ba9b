Imports CrystalDecisions.CrystalReports.Engine

Namespace Supplier

''' <summary>Report document bound to the embedded SupplierListReport.rpt layout.</summary>
Public Class SupplierListReport
    Inherits ReportClass

    Public Sub New()
        ResourceName = "SupplierListReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.SupplierListReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
