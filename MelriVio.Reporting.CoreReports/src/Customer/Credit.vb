' Builds the customer credit report. The CreditReport layout is created lazily and filled from a
' DataTable named CreditList, which GenerateData loads from SQL Server. The query totals the
' TransactionArHeader amounts of each charge-enabled, active customer at the current SiteId. The
' sort column comes from the CreditParameterUserControl returned by ParameterControl, and the base
' GenerateData runs once Data is filled.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.Reporting

Namespace Customer
Public Class Credit
    Inherits CompanyHeaderReportBase '<-- change to BaseReport if you want FULL control of the layout

    Private _Report As ReportDocument
    Private _ParameterControl As ParameterUserControl

    Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            ' Created on first read, so a layout assigned through the setter beforehand is kept.
            If _Report Is Nothing Then _Report = New CreditReport
            Return _Report
        End Get
        Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Credit Report"
        End Get
    End Property

    Public Overrides ReadOnly Property ParameterControl() As Reporting.ParameterUserControl
        Get
            If _ParameterControl Is Nothing Then _ParameterControl = New CreditParameterUserControl
            Return _ParameterControl
        End Get
    End Property

    Protected Overrides Sub GenerateData()
        Dim selectSql As String

        selectSql = "SELECT     dbo.Customers.Id, dbo.Customers.FirstName, "
        selectSql += "dbo.Customers.LastName, dbo.Customers.Phone1, dbo.Customers.Phone1Type, dbo.Customers.Email,  "
        ' CreditUsed sums all header amounts per customer; the inner join drops customers who have
        ' no TransactionArHeader rows.
        selectSql += "dbo.Customers.MaxBalance, SUM(dbo.TransactionArHeader.Amount) AS CreditUsed "
        selectSql += "FROM         dbo.TransactionArHeader INNER JOIN "
        selectSql += "dbo.Customers ON dbo.TransactionArHeader.CustomerId = dbo.Customers.Id "
        selectSql += "WHERE     (dbo.Customers.AllowCharge = 1) AND (dbo.Customers.Inactive = 0) AND (dbo.Customers.SiteId = @SiteId) "
        selectSql += "GROUP BY dbo.Customers.Id, dbo.Customers.FirstName, dbo.Customers.LastName, "
        selectSql += "dbo.Customers.Phone1, dbo.Customers.Phone1Type, dbo.Customers.Email, "
        selectSql += "dbo.Customers.MaxBalance, dbo.Customers.SiteId "

        ' The ParameterControl getter above creates a CreditParameterUserControl, so the cast
        ' matches it.
        Dim paramControl = CType(Me.ParameterControl, Customer.CreditParameterUserControl)

        ' Only a case-insensitive match of "Id" sorts by Id; any other text, such as "Last Name",
        ' sorts by LastName. The GROUP BY text ends in a space so this clause joins cleanly.
        If paramControl.OrderBy.Equals("Id", StringComparison.OrdinalIgnoreCase) = True Then
            selectSql += "ORDER BY ID"
        Else
            selectSql += "ORDER BY LastName"
        End If

        Dim conn As New System.Data.SqlClient.SqlConnection(ConnectionString)
        Try
            conn.Open()
            Data = New DataTable("CreditList")
            Dim da As New SqlClient.SqlDataAdapter(selectSql, conn)
            ' SiteId travels as a command parameter rather than being spliced into the SQL text.
            da.SelectCommand.Parameters.AddWithValue("@SiteId", SiteId)

            da.Fill(Data)
        Finally
            ' Runs even when Open or Fill throws, so the connection is always released.
            conn.Close()
            conn.Dispose()
        End Try

        MyBase.GenerateData()
    End Sub

End Class
End Namespace
