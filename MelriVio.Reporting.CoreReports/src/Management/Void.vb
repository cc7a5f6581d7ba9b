' Builds the Void List report. It lazily creates the Crystal document and a start/end date
' parameter control, then queries this site's orders with status id 2 whose document date falls
' between the chosen days. Me.Data is filled before the base report runs. The same parameter
' control supplies the dates for both the query and the heading text.
Imports MelriVio.ExtensionMethods
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports MelriVio.Data

Namespace Management
Public Class Void
    Inherits CompanyHeaderReportBase

    Private _Report As ReportDocument
    Private _ParameterControl As ParameterUserControl

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Lazily created on first read. A value assigned through the setter replaces it until it is
    ''' reset to Nothing.
    ''' </summary>
    Public Overrides Property Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New VoidListReport
            End If
            Return _Report
        End Get
        Set(value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' Only this getter assigns the field, so the casts to VoidsParameterUserControl below always
    ''' succeed.
    ''' </summary>
    Public Overrides ReadOnly Property ParameterControl As ParameterUserControl
        Get
            If _ParameterControl Is Nothing Then
                _ParameterControl = New VoidsParameterUserControl
            End If
            Return _ParameterControl
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Void List Report"
        End Get

    End Property


    Protected Overrides Sub GenerateData()

        Dim p As VoidsParameterUserControl = CType(Me.ParameterControl, VoidsParameterUserControl)
        Dim StartDate As DateTime = p.StartDate
        Dim EndDate As DateTime = p.EndDate

        Dim helper As New SqlHelper(Me.ConnectionString, Me.SiteId)
        Dim sql As String = ""
        sql += "SELECT     OrderHeader.DocumentNumber, OrderHeader.DocumentDate, " & vbNewLine
        sql += "OrderHeader.DocumentTypeId, OrderHeader.StatusId, " & vbNewLine
        sql += "OrderHeader.CustomerName, OrderHeader.Total, OrderHeader.VoidReason, " & vbNewLine
        sql += "ServiceItems.ModelYear, ServiceItems.Make, " & vbNewLine
        sql += "ServiceItems.Model " & vbNewLine
        ' The left joins keep orders that have no service item; for those orders, the year, make
        ' and model columns come back as null.
        sql += "FROM         OrderHeader LEFT OUTER JOIN " & vbNewLine
        sql += "OrderDetailServiceItems " & vbNewLine
        sql += "ON OrderHeader.OrderDetailServiceItemId = OrderDetailServiceItems.Id LEFT OUTER JOIN " & vbNewLine
        sql += "ServiceItems ON OrderDetailServiceItems.ServiceItemId = ServiceItems.Id " & vbNewLine

        sql += "WHERE " & vbNewLine
        sql += String.Format("(OrderHeader.SiteId = {0}) ", Me.SiteId) & vbNewLine
        sql += String.Format("AND (OrderHeader.StatusId = {0}) ", 2) & vbNewLine
        ' The bounds run from StartOfDay of the start date to EndOfDay of the end date, and both
        ' are inlined into the SQL text as literals by ToSqlDateTime.
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime) & vbNewLine
        sql += String.Format("AND (OrderHeader.DocumentDate <= {0}) ", EndDate.EndOfDay.ToSqlDateTime) & vbNewLine

        Me.Data = New System.Data.DataTable("VoidList")
        Dim cn As New SqlConnection(Me.ConnectionString)
        Dim da As New SqlDataAdapter(sql, cn)

        ' Fill opens and closes the connection on its own; the Close and Dispose that follow
        ' release it.
        da.Fill(Me.Data)
        cn.Close()
        cn.Dispose()


        ' Runs only after Me.Data holds the void rows.
        MyBase.GenerateData()

    End Sub

    Protected Overrides Sub SetCustomReportFields()

        Dim p As VoidsParameterUserControl = CType(Me.ParameterControl, VoidsParameterUserControl)
        Dim StartDate As DateTime = p.StartDate
        Dim EndDate As DateTime = p.EndDate

        Dim t As TextObject = CType(Me.Report.ReportDefinition.ReportObjects.Item("DescriptionTextbox"), TextObject)
        ' Only the date parts are shown, matching the whole days the query covers.
        t.Text = "For voids dated between " & StartDate.ToShortDateString() & " and " & EndDate.ToShortDateString()


        MyBase.SetCustomReportFields()

    End Sub


End Class
End Namespace
