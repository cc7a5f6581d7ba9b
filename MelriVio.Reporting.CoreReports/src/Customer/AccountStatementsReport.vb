Imports CrystalDecisions.CrystalReports.Engine

Namespace Customer

''' <summary>Report document bound to the embedded AccountStatementsReport.rpt layout.</summary>
Public Class AccountStatementsReport
    Inherits ReportClass

    ''' <summary>
    ''' The constructor only names the embedded layout. ReportClass loads
    ''' AccountStatementsReport.rpt through these resource names, so they must match the embedded
    ''' file.
    ''' </summary>
    Public Sub New()
        ResourceName = "AccountStatementsReport.rpt"
        FullResourceName = "MelriVio.Reporting.CoreReports.AccountStatementsReport.rpt"
        NewGenerator = True
    End Sub

End Class

End Namespace
