' Produces the stock price book. GenerateData queries stock items joined to both their sales and
' stock categories for the current site. It filters by active state and by either category from
' the PriceBookParameterUserControl, adds the requested sort, and fills a StockPriceBook table
' before calling the base class. SetCustomReportFields puts the control's filter description into
' the report and then defers to the base. The report document and parameter control are created
' lazily, and the control is cast back to its concrete type wherever its settings are read.
Imports CrystalDecisions.CrystalReports.Engine
Imports MelriVio.Core.Enums

Namespace Stock

	Public Class PriceBook
		Inherits CompanyHeaderReportBase

		Private _Report As ReportDocument
		''' <summary>
		''' Created as a PriceBookParameterUserControl on first access; both GenerateData and
		''' SetCustomReportFields cast it back to that type.
		''' </summary>
		Private _ParameterControl As ParameterUserControl

		Public Overrides Property Report() As ReportDocument
			Get
				If _Report Is Nothing Then
					_Report = New PriceBookReport
				End If
				Return _Report
			End Get
			Set(ByVal value As ReportDocument)
				_Report = value
			End Set
		End Property

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "Stock Price Book"
			End Get
		End Property

		Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
			Get
				If _ParameterControl Is Nothing Then
					_ParameterControl = New PriceBookParameterUserControl
				End If
				Return _ParameterControl
			End Get
		End Property

		Protected Overrides Sub GenerateData()
			Dim strSql As String = String.Empty

			strSql &= "SELECT     StockItems.Id, StockItems.Name, StockItems.InternalCodeNumber, StockItems.Location, StockItems.SellingPrice1, StockItems.SellingPrice2, StockItems.OurCost, "
			strSql &= "                      StockItems.SellingPrice3, StockItems.SellingPrice4, StockItems.ProductSize, SalesCategories.Name AS CategoryDescription, StockItems.SalesCategoryId,  "
			strSql &= "                      StockCategories.FriendlyName AS StockCategory, StockItems.StockCategoryId "
			strSql &= "FROM         StockItems INNER JOIN "
			' Both joins are inner, so a stock item whose sales or stock category id matches no
			' row is left out.
			strSql &= "                      SalesCategories ON StockItems.SalesCategoryId = SalesCategories.Id INNER JOIN "
			strSql &= "                      StockCategories ON StockItems.StockCategoryId = StockCategories.Id "
			strSql &= String.Format("WHERE (StockItems.SiteId = {0})", SiteId)

			Dim paramControl As PriceBookParameterUserControl
			paramControl = CType(ParameterControl, PriceBookParameterUserControl)

			''first simply parse the filter - active, inactive and all
			Select Case paramControl.ActiveFilter
				Case ActiveFilter.Active
					strSql &= " AND (StockItems.Inactive = 0) "
				Case ActiveFilter.InActive
					strSql &= " AND (StockItems.Inactive = 1) "
				Case Else
					'do nothing - no filter
			End Select

			''next parse the sales category... if needed
			If paramControl.SalesCategoryId > 0 Then
				' For either category id, zero or less means that category is not filtered; both
				' filters can apply together.
				strSql &= String.Format("AND (StockItems.SalesCategoryId = {0}) ", paramControl.SalesCategoryId)
			End If

			''next parse the stock category... if needed
			If paramControl.StockCategoryId > 0 Then
				strSql &= String.Format("AND (StockItems.StockCategoryId = {0}) ", paramControl.StockCategoryId)
			End If
			Dim sortOrder As String
			sortOrder = paramControl.OrderBy
			' The match ignores case, so "code" or "CODE" sorts by InternalCodeNumber.
			Select Case sortOrder.ToLowerInvariant
				Case "Code".ToLowerInvariant
					strSql += "ORDER BY StockItems.InternalCodeNumber"
				Case "Description".ToLowerInvariant
					strSql += "ORDER BY StockItems.Name"
				Case "Category".ToLowerInvariant
					strSql += "ORDER BY CategoryDescription, StockItems.Name"
				Case "Location".ToLowerInvariant
					strSql += "ORDER BY StockItems.Location, StockItems.Name"
				Case Else
					'sort order not specified or not recognised, just leave the default order
			End Select

			Me.Data = New DataTable("StockPriceBook")

			Dim conn As New SqlClient.SqlConnection(ConnectionString)
			Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
			' Fill opens and closes the connection itself when it starts out closed.
			da.Fill(Me.Data)

			conn.Close()
			conn.Dispose()
			MyBase.GenerateData()
		End Sub

		''Add Price Book Specific Updates
		Protected Overrides Sub SetCustomReportFields()

			Dim paramControl As PriceBookParameterUserControl
			paramControl = CType(ParameterControl, PriceBookParameterUserControl)

			' Shows the chosen filter in the txtReportInfo object before the base class fills its
			' own fields.
			SetTextObjectText("txtReportInfo", paramControl.SelectedFilterDescription)

			MyBase.SetCustomReportFields()
		End Sub
	End Class
End Namespace
