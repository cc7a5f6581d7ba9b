' Loads the site's active sales categories, sorted by name, into a new table for the category list
' report. The report document is created lazily on first use.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace Management
Public Class CategoryList
    Inherits CompanyHeaderReportBase

    Private _Report As ReportDocument
    Public Overrides Property Report() As ReportDocument
        Get
            If _Report Is Nothing Then
                _Report = New CategoryListReport()
            End If
            Return _Report
        End Get
        Set(ByVal value As ReportDocument)
            _Report = value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Sales Category List"
        End Get

    End Property

    Protected Overrides Sub GenerateData()
        Dim SqlString As String = Nothing
        Dim SqlConnection As System.Data.SqlClient.SqlConnection
        Dim SqlAdapter As System.Data.SqlClient.SqlDataAdapter

        SqlString = "SELECT TOP (100) PERCENT Name, Id, Tax1, "
        SqlString &= "Tax2, Markup, Margin, ExcludeFromShopCalc, Inactive "
        SqlString &= "FROM SalesCategories "
        SqlString &= "WHERE (SiteId = " & SiteId & ") "
        SqlString &= "AND (Inactive = 0)"
        SqlString &= "ORDER BY Name"

        ' The table is created here with no columns, so Fill adds one column for each column the
        ' query returns.
        Data = New DataTable("CategoryList")

        SqlConnection = New System.Data.SqlClient.SqlConnection(ConnectionString)
        SqlAdapter = New System.Data.SqlClient.SqlDataAdapter(SqlString, SqlConnection)

        ' Fill opens the closed connection itself and closes it again once the rows are read.
        SqlAdapter.Fill(Data)
        SqlConnection.Close()
        SqlConnection.Dispose()

        MyBase.GenerateData()
    End Sub
End Class
End Namespace
