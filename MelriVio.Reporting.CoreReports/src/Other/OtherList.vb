Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Namespace Other
''' <summary>
''' Provides the data and reports for the other item list
''' </summary>
Public Class OtherList
    Inherits CompanyHeaderReportBase

    Private _Report As ReportDocument

#Region "Public Properties"

    ''' <summary>
    ''' Gets or sets the other item list report
    ''' </summary>
    Public Overrides Property Report() As ReportDocument
        Get
            ' A new report is built on first read, and again after Nothing is assigned.
            If _Report Is Nothing Then
                _Report = New OtherListReport
            End If
            Return _Report
        End Get
        Set(ByVal value As ReportDocument)
            _Report = value
        End Set
    End Property

    ''' <summary>
    ''' Gets the name of the other item list report
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Other Item List"
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Generates the data for the other item list
    ''' </summary>
    Protected Overrides Sub GenerateData()
        Dim connection As SqlConnection
        Dim adapter As SqlDataAdapter
        Dim commandText As String = String.Empty

        commandText &= "SELECT     OtherItems.Id, OtherItems.Name, OtherItems.OurCost AS Cost, OtherItems.SellingPrice1 AS Selling, SalesCategories.Name AS Category, "
        commandText &= "                      Suppliers.Name AS SuplierName "
        ' Outer joins keep items with no supplier or sales category; their Category and
        ' SuplierName come back null instead of the row being dropped.
        commandText &= "FROM         OtherItems LEFT OUTER JOIN "
        commandText &= "                      Suppliers ON OtherItems.SupplierId = Suppliers.Id LEFT OUTER JOIN "
        commandText &= "                      SalesCategories ON OtherItems.SalesCategoryId = SalesCategories.Id "
        ' Lists only the current site's items that are not flagged inactive.
        commandText &= "WHERE     (OtherItems.SiteId = @SiteId) AND (OtherItems.Inactive = 0) "
        commandText &= "ORDER BY OtherItems.Name"

        Data = New DataTable("OtherItemList")
        connection = New SqlConnection(ConnectionString)
        adapter = New SqlDataAdapter(commandText, connection)
        adapter.SelectCommand.Parameters.AddWithValue("@SiteId", SiteId)
        ' Fill opens the closed connection and closes it again; with no matching items the table
        ' gets its columns but no rows.
        adapter.Fill(Data)
        connection.Close()
        connection.Dispose()

        MyBase.GenerateData()

    End Sub

#End Region

End Class
End Namespace
