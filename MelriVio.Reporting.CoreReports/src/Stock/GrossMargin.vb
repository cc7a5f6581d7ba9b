' Produces the stock gross margin report and a cacheable component for it. GenerateData builds one
' SQL query over stock items joined to their sales categories for the current site. It narrows the
' query by the active filter and sales category read from the price book parameter control,
' appends a sort chosen by its OrderBy text, and fills Data before handing over to the base class.
' SetCustomReportFields writes the control's filter description into the report. The report and
' parameter control are created lazily on first access, and the cached component builds a new
' GrossMarginReport on each call with a Nothing cache key.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.Core.Enums
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports CrystalDecisions.ReportSource

Namespace Stock

	Public Class GrossMargin
		Inherits CompanyHeaderReportBase

		Private _Report As ReportDocument
		''' <summary>
		''' Created as a PriceBookParameterUserControl on first access; GenerateData casts it back
		''' to that type.
		''' </summary>
		Private _ParameterControl As ParameterUserControl

		Public Overrides Property Report() As ReportDocument
			Get
				If _Report Is Nothing Then
					_Report = New GrossMarginReport
				End If
				Return _Report
			End Get
			Set(ByVal value As ReportDocument)
				_Report = value
			End Set
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Stock Gross Margin"
			End Get
		End Property

		Protected Overrides Sub SetCustomReportFields()
			Dim txt As TextObject
			' The report definition must hold a text object named DescriptionTextbox, which shows
			' the filter the user picked.
			txt = CType(Report.ReportDefinition.ReportObjects("DescriptionTextbox"), TextObject)
			txt.Text = ParameterControl.SelectedFilterDescription
		End Sub

		Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
			Get
				If _ParameterControl Is Nothing Then
					_ParameterControl = New PriceBookParameterUserControl
				End If
				Return _ParameterControl
			End Get
		End Property

		Protected Overrides Sub GenerateData()
			Dim sqlConnection1 As SqlConnection

			' TOP (100) PERCENT keeps every row. The filters and ORDER BY below are appended to
			' this string in order, so the sort has to be added last.
			Dim sSql As String = "SELECT     TOP (100) PERCENT StockItems.Id, StockItems.Name, "
			sSql &= "StockItems.InternalCodeNumber, StockItems.Location, "
			sSql &= "StockItems.SellingPrice1, StockItems.SellingPrice2, "
			sSql &= "StockItems.OurCost, StockItems.SellingPrice3, StockItems.SellingPrice4, "
			sSql &= "StockItems.ProductSize, SalesCategories.Name AS CategoryDescription, "
			sSql &= "StockItems.SalesCategoryId "
			sSql &= "FROM StockItems INNER JOIN "
			sSql &= "SalesCategories ON StockItems.SalesCategoryId = SalesCategories.Id "
			sSql &= "WHERE (StockItems.SiteId = " & SiteId & ")"

			Dim paramControl As PriceBookParameterUserControl
			paramControl = CType(ParameterControl, PriceBookParameterUserControl)

			''first simply parse the filter - active, inactive and all
			Select Case paramControl.ActiveFilter
				Case ActiveFilter.Active
					sSql &= " AND (StockItems.Inactive = 0) "
				Case ActiveFilter.InActive
					sSql &= " AND (StockItems.Inactive = 1) "
				Case Else
					'do nothing - no filter
			End Select

			''next parse the category... if needed
			If paramControl.SalesCategoryId > 0 Then
				' A sales category id of zero or less means no category restriction.
				sSql &= "AND (StockItems.SalesCategoryId = " & paramControl.SalesCategoryId & ") "
			End If


			Dim sortOrder As String
			sortOrder = paramControl.OrderBy
			' Both sides are lowercased, so "LOCATION" and "location" both match the Location
			' case; Category sorts by the joined category name, then by item name.
			Select Case sortOrder.ToLowerInvariant
				Case "Code".ToLowerInvariant
					sSql += "ORDER BY StockItems.InternalCodeNumber"
				Case "Description".ToLowerInvariant
					sSql += "ORDER BY StockItems.Name"
				Case "Category".ToLowerInvariant
					sSql += "ORDER BY CategoryDescription, StockItems.Name"
				Case "Location".ToLowerInvariant
					sSql += "ORDER BY StockItems.Location, StockItems.Name"
				Case Else
					'sort order not specified or not recognised, just leave the default order
			End Select

			Me.Data = New DataTable("StockPriceBook")

			sqlConnection1 = New SqlConnection(ConnectionString)

			Dim da As New SqlDataAdapter(sSql, sqlConnection1)
			' Fill opens the connection itself when it is closed and closes it again when done.
			da.Fill(Me.Data)


			sqlConnection1.Close()
			sqlConnection1.Dispose()

			' The base runs only after Data holds the query results.
			MyBase.GenerateData()
		End Sub


	End Class

	<ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
	Public Class CachedGrossMarginReport
		Inherits Component
		Implements ICachedReport
		Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
			Dim key As String = Nothing

			' Returning Nothing indicates that the report can be shared across users.

			'If the report uses RLS or is somehow specific 
			' to the user then use some string unique to the user as the key. 
			' For example the SI_ID, the username, or any other way to differentiate 
			' between users.
			Return key
		End Function
		Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
			' The new report takes this component's Site.
			Dim rpt As New GrossMarginReport()
			rpt.Site = Me.Site
			Return rpt

		End Function

		''' <summary>
		''' The setters here and below discard their values, so these three properties always report
		''' True, False and the shared default timeout.
		''' </summary>
		Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
			Get
				Return True
			End Get
			Set(ByVal Value As Boolean)
			End Set
		End Property
		Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
			Get
				Return False
			End Get
			Set(ByVal Value As Boolean)
			End Set
		End Property
		Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
			Get
				Return CachedReportConstants.DEFAULT_TIMEOUT
			End Get
			Set(ByVal Value As TimeSpan)
			End Set
		End Property
	End Class
End Namespace
