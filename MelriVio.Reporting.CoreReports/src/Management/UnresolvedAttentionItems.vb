' Builds the Unresolved Items report. It lazily creates the Crystal document and a start-date
' parameter control, then queries this site's unresolved, non-ignored attention items dated since
' the chosen day. The rows go into Me.Data before control passes to the base report. GenerateData
' and SetCustomReportFields both read the start date from the same parameter control, so the query
' and the heading text use one value.
Imports MelriVio.ExtensionMethods
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports MelriVio.Data
Namespace Management
Public Class UnresolvedAttentionItems
    Inherits CompanyHeaderReportBase

    Private _Report As ReportDocument
    Private _ParameterControl As ParameterUserControl

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The document is created on first read. A value assigned through the setter replaces it, and
    ''' assigning Nothing makes the next read create a fresh one.
    ''' </summary>
    Public Overrides Property Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New UnresolvedAttentionItemsReport
            End If
            Return _Report
        End Get
        Set(value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' Created once on first read. Since this is the only place the field is set, the casts to
    ''' UnresolvedParameterUserControl in this class cannot fail.
    ''' </summary>
    Public Overrides ReadOnly Property ParameterControl As ParameterUserControl
        Get
            If _ParameterControl Is Nothing Then
                _ParameterControl = New UnresolvedParameterUserControl
            End If
            Return _ParameterControl
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Unresolved Items"
        End Get

    End Property

    Protected Overrides Sub GenerateData()

        Dim p As UnresolvedParameterUserControl = CType(Me.ParameterControl, UnresolvedParameterUserControl)
        Dim StartDate As DateTime = p.StartDate

        Dim helper As New SqlHelper(Me.ConnectionString, Me.SiteId)
        Dim sql As String = ""
        sql += "SELECT     OrderDetailNeedAttention.Description, OrderDetailNeedAttention.Comment, OrderHeader.DocumentNumber, " & vbCrLf
        sql += "OrderHeader.DocumentDate, ServiceItems.Make, ServiceItems.Model, ServiceItems.ModelYear, ServiceItems.PlateNumber, " & vbCrLf
        sql += "Customers.LastName, Customers.Address, Customers.City, Customers.Province, Customers.PostalCode, Customers.Phone1, " & vbCrLf
        sql += "Customers.Phone1Type, Customers.Contact, Customers.Email, Customers.FirstName" & vbCrLf
        ' Customers, ServiceItems, OrderDetailServiceItems and OrderHeader are first inner-joined
        ' to one another, and that whole group is then left-joined to each attention item through
        ' OrderHeaderId.
        sql += "FROM         OrderDetailNeedAttention LEFT OUTER JOIN" & vbCrLf
        sql += "Customers INNER JOIN" & vbCrLf
        sql += "ServiceItems ON Customers.Id = ServiceItems.CustomerId INNER JOIN" & vbCrLf
        sql += "OrderDetailServiceItems ON ServiceItems.Id = OrderDetailServiceItems.ServiceItemId INNER JOIN" & vbCrLf
        sql += "OrderHeader ON OrderDetailServiceItems.Id = OrderHeader.OrderDetailServiceItemId ON " & vbCrLf
        sql += "OrderDetailNeedAttention.OrderHeaderId = OrderHeader.Id" & vbCrLf

        sql += "WHERE (OrderHeader.SiteID = " & Me.SiteId & ") " & vbCrLf
        sql += "AND (OrderDetailNeedAttention.Resolved = 0) AND (OrderDetailNeedAttention.Ignore = 0) AND (ServiceItems.Inactive = 0) " & vbCrLf
        ' The lower bound is the StartOfDay of the picked date, written into the SQL text by
        ' ToSqlDateTime. No upper date bound is applied.
        sql += String.Format("AND (OrderHeader.DocumentDate >= {0}) ", StartDate.StartOfDay.ToSqlDateTime) & vbCrLf
        sql += String.Format("AND (OrderHeader.DocumentTypeId = {0}) ", 1) & vbCrLf
        sql += String.Format("AND (OrderHeader.StatusId = {0}) ", 1) & vbCrLf
        sql += "ORDER BY OrderHeader.DocumentDate, Customers.LastName"

        Me.Data = New System.Data.DataTable("UnresolvedAttentionItems")
        Dim cn As New SqlConnection(Me.ConnectionString)
        Dim da As New SqlDataAdapter(sql, cn)

        ' SqlDataAdapter.Fill opens the closed connection itself and closes it again when done, so
        ' no explicit Open is needed.
        da.Fill(Me.Data)
        cn.Close()
        cn.Dispose()


        ' The base call comes after Me.Data is filled, so it works with the new rows.
        MyBase.GenerateData()

    End Sub

    Protected Overrides Sub SetCustomReportFields()

        Dim p As UnresolvedParameterUserControl = CType(Me.ParameterControl, UnresolvedParameterUserControl)
        Dim StartDate As DateTime = p.StartDate

        Dim t As TextObject = CType(Me.Report.ReportDefinition.ReportObjects.Item("DescriptionTextbox"), TextObject)
        ' VB converts a Date to text with its time unless the time is midnight, so only the
        ' date part is shown, matching the start of day used by the query.
        t.Text = "For invoices since " & StartDate.ToShortDateString()


        MyBase.SetCustomReportFields()

    End Sub
End Class

End Namespace
