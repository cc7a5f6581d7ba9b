Imports CrystalDecisions.CrystalReports.Engine

Namespace Management

''' <summary>Report document bound to the embedded UnresolvedAttentionItemsReport.rpt layout.</summary>
Public Class UnresolvedAttentionItemsReport
    Inherits ReportClass

    ''' <summary>
    ''' Both names point to the embedded UnresolvedAttentionItemsReport.rpt layout; the full name
    ''' uses the assembly's root namespace and leaves out Management.
    ''' </summary>
    Public Sub New()
        ResourceName = "UnresolvedAttentionItemsReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.UnresolvedAttentionItemsReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
