Imports CrystalDecisions.Windows.Forms

Namespace Global.MelriVio.Reporting

''' <summary>
''' Shows a report: its parameter panel (when it has one) with a button that runs it, and the viewer.
''' A report without parameters runs at once. When SendToPrinter is set, each run is also printed.
''' </summary>
Public Class ReportForm
    Inherits Form

    Private ReadOnly ParameterPanel As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
    Private WithEvents RunButton As New Button With {.Text = "Show Report", .AutoSize = True}

    Public ReadOnly Property Viewer As New CrystalReportViewer With {.Dock = DockStyle.Fill}
    Public ReadOnly Property Report As ReportBase

    Public Sub New()
        Text = "Report"
        Size = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(Viewer)
        Controls.Add(ParameterPanel)
    End Sub

    Public Sub ShowReport(report As ReportBase)
        _Report = report
        Text = report.Name
        Dim ctrl As ParameterUserControl = report.ParameterControl
        If ctrl IsNot Nothing Then
            ctrl.ConnectionString = report.ConnectionString
            ctrl.SiteId = report.SiteId
            ParameterPanel.Controls.Add(ctrl)
            ParameterPanel.Controls.Add(RunButton)
        End If
        Show()
        If ctrl Is Nothing Then RunReport()
    End Sub

    Public Sub RunReport()
        Cursor = Cursors.WaitCursor
        Try
            Report.Generate(Viewer)
            Viewer.ReportSource = Report.Report
            If Report.SendToPrinter Then Report.Report.PrintToPrinter(1, False, 0, 0)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RunButton_Click(sender As Object, e As EventArgs) Handles RunButton.Click
        RunReport()
    End Sub

End Class

End Namespace
