' Builds a stock sales history table with one row per distinct stock line and year, holding unit
' sales per month in columns P1 to P12. GenerateDataTableStructure defines the columns.
' GenerateData gets a year range from SqlHelper and narrows it by the parameter control's year
' choice. It then lists distinct stock lines matching the filters and runs one pivot query per
' line and year to fill the month columns, before calling the base GenerateData. A companion
' component serves the same Crystal report through the cached-report interface.
Imports MelriVio.Data
Imports System.Windows.Forms
Namespace Stock
    Public Class SalesHistoryItem
        Inherits CompanyHeaderReportBase

#Region "Private Class Fields"

        ''' <summary>
        ''' Holds the report document, created on first read of Report.
        ''' </summary>
        Private _Report As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Private _StockName As String
        Private _StockId As Integer
        Private _ParameterControl As ParameterUserControl

#End Region

#Region "Properties"
        Public Overrides Property Report() As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Get
                ' Created on first read; setting Nothing through the setter makes the next read
                ' build a fresh SalesHistoryItemReport.
                If _Report Is Nothing Then
                    _Report = New SalesHistoryItemReport
                End If
                Return _Report
            End Get
            Set(ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
                _Report = value
            End Set
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "Stock Sales History"
            End Get
        End Property

        Public Property StockName() As String
            Get
                Return _StockName
            End Get
            Set(ByVal value As String)
                _StockName = value
            End Set
        End Property

        ''' <summary>
        ''' A value of zero or less means no single item, and GenerateData then takes every line
        ''' with a non-null stock item id.
        ''' </summary>
        Public Property StockId() As Integer
            Get
                Return _StockId
            End Get
            Set(ByVal value As Integer)
                _StockId = value
            End Set
        End Property

        Public Overrides ReadOnly Property ParameterControl() As ParameterUserControl
            Get
                ' GenerateData casts this control to SalesHistoryParameterUserControl, so the
                ' instance created here must stay of that type.
                If _ParameterControl Is Nothing Then
                    _ParameterControl = New SalesHistoryParameterUserControl
                End If
                Return _ParameterControl
            End Get
        End Property
#End Region

#Region "Methods"

        Protected Overrides Sub GenerateDataTableStructure()
            ' GenerateData writes these column names by string, so renaming one here requires the
            ' same change there.
            Data = New DataTable("StockSalesHistory")
            Dim RepYear As New DataColumn("RepYear", GetType(System.Int32))
            Dim Name As New DataColumn("Name", GetType(System.String))
            Dim size As New DataColumn("ProductSize", GetType(System.String))
            Dim Mynumber As New DataColumn("MyCodeNumber", GetType(System.String))
            Dim CategoryId As New DataColumn("CategoryID", GetType(System.Int32))
            With Data
                .Columns.Add(RepYear)
                .Columns.Add(Name)
                .Columns.Add(size)
                .Columns.Add(Mynumber)
                .Columns.Add(CategoryId)
            End With

            ' P1 to P12 hold months one to twelve and are filled from pivot columns [1] to [12].
            For i As Integer = 1 To 12
                Dim Monthiterator As New DataColumn("P" & i, GetType(System.Double))
                Data.Columns.Add(Monthiterator)
            Next

        End Sub

        Protected Overrides Sub GenerateData()
            Dim helper As New SqlHelper(ConnectionString, SiteId)
            Dim MaxYear As Integer = 0
            Dim MinYear As Integer = 0

            ' If the call returns False, both years stay 0; the year bounds then match no
            ' document, and the table stays empty.
            If helper.GetMaxMinInvoiceYear Then
                MaxYear = helper.MaximumYear
                MinYear = helper.MinimumYear
            End If
            Dim myControl As SalesHistoryParameterUserControl = CType(Me.ParameterControl, SalesHistoryParameterUserControl)
            ' For a maximum year Y, case 1 covers Y only, case 2 covers Y-1 to Y, and case 3
            ' covers Y-2 to Y, that is three years; case 0 and any other value keep the full range
            ' from the helper.
            Select Case myControl.Years
                Case 0 'All Year(s)
                    MaxYear = MaxYear
                    MinYear = MinYear
                Case 1 'This Year
                    MinYear = MaxYear
                Case 2 'Last Year(s)
                    MinYear = MaxYear - 1
                Case 3 'Last Two Years
                    MinYear = MaxYear - 2
            End Select


            Dim cmdText As String = String.Empty

            ' DISTINCT is over all selected columns, so an item sold under different descriptions or
            ' sales categories yields one row per combination.
            cmdText = "Select DISTINCT TOP (100) PERCENT "
            cmdText &= "OrderDetailStockItems.StockItemId, StockItems.InternalCodeNumber, OrderDetailStockItems.Description, "
            cmdText &= "OrderDetailStockItems.SalesCategoryId, StockItems.Name "
            cmdText &= "FROM         OrderDetailStockItems INNER JOIN "
            ' The left join keeps lines whose item has no StockItems row, with null code and name;
            ' the stock category and active filters below drop such lines, because their
            ' conditions on StockItems columns are not true for nulls.
            cmdText &= "OrderHeader ON OrderDetailStockItems.OrderHeaderId = OrderHeader.Id LEFT OUTER JOIN "
            cmdText &= "StockItems ON OrderDetailStockItems.StockItemId = StockItems.Id "


            ' Date criteria
            cmdText &= String.Format("WHERE (OrderHeader.SiteId = {0}) ", Me.SiteId)
            ' String.Join gives "2,3", so only document types 2 and 3 count; the monthly query
            ' repeats the same list.
            cmdText &= String.Format("AND (OrderHeader.DocumentTypeId IN ({0})) ", String.Join(",", 2, 3))
            ' Both year bounds are inclusive.
            cmdText &= "AND (YEAR(OrderHeader.DocumentDate) >= " & MinYear.ToString & ")  "
            cmdText &= "AND (YEAR(OrderHeader.DocumentDate) <= " & MaxYear.ToString & ") "

            If Me.StockId > 0 Then
                cmdText &= String.Format("AND (OrderDetailStockItems.StockItemId = {0}) ", Me.StockId)
            Else
                cmdText &= "AND (OrderDetailStockItems.StockItemId IS NOT NULL) "
            End If

            If myControl.SalesCategoryId > 0 Then
                cmdText &= String.Format("AND (OrderDetailStockItems.SalesCategoryId = {0}) ", myControl.SalesCategoryId)
            End If

            If myControl.StockCategoryId > 0 Then
                cmdText &= String.Format("AND (StockItems.StockCategoryId = {0}) ", myControl.StockCategoryId)
            End If

            ' Any other filter value adds no condition on the Inactive flag.
            Select Case myControl.ActiveFilter
                Case MelriVio.ActiveFilter.Active
                    cmdText &= " AND (StockItems.Inactive = 0) "
                Case MelriVio.ActiveFilter.Inactive
                    cmdText &= " AND (StockItems.Inactive = 1) "
            End Select

            ' The choice is matched case-insensitively; any other value leaves the order to the
            ' database, and "Description" sorts by the item's Name, not by the line description.
            Select Case myControl.OrderBy.ToLowerInvariant
                Case "Code".ToLowerInvariant
                    cmdText &= "ORDER BY StockItems.InternalCodeNumber"
                Case "Description".ToLowerInvariant
                    cmdText &= "ORDER BY StockItems.Name"
            End Select

            ' This reader stays open while each monthly query below opens its own connection.
            Using reader As SqlClient.SqlDataReader = helper.GetReader(cmdText)
                If reader.HasRows Then
                    ' One buffer is reused for every row and cleared after each row is added.
                    Dim MonthCount As Double() = New Double(11) {}
                    Dim cmdMonthText As String = String.Empty
                    While reader.Read
                        ' Each distinct line gets one row per year in range, even for years
                        ' without sales; three years and five lines give fifteen pivot queries and
                        ' fifteen rows.
                        For i As Integer = MinYear To MaxYear
                            If Not reader.Item("StockItemID") Is DBNull.Value Then
                                ' The pivot sums Units per month for this item, site, document
                                ' types and year. It filters on description or on the line's own
                                ' sales category only when the control sets one. Lines of one item
                                ' that differ in description therefore get the same totals.
                                cmdMonthText = "SELECT 'UnitSales', [1], [2], [3], [4], [5], [6], [7], [8], [9], [10], [11], [12]" & System.Environment.NewLine
                                cmdMonthText &= "FROM" & System.Environment.NewLine
                                cmdMonthText &= "(SELECT     MONTH(OrderHeader.DocumentDate) AS MonthNumber, OrderDetailStockItems.Units AS Unit" & System.Environment.NewLine
                                cmdMonthText &= "FROM         OrderHeader INNER JOIN" & System.Environment.NewLine
                                cmdMonthText &= "                      OrderDetailStockItems ON OrderHeader.Id = OrderDetailStockItems.OrderHeaderId" & System.Environment.NewLine
                                cmdMonthText &= String.Format("WHERE     (OrderHeader.SiteId = {0}) ", Me.SiteId) & System.Environment.NewLine
                                cmdMonthText &= String.Format("AND (OrderHeader.DocumentTypeId IN ({0})) ", String.Join(",", 2, 3))
                                cmdMonthText &= "                      AND (YEAR(OrderHeader.DocumentDate) = " & i.ToString() & ")" & System.Environment.NewLine
                                cmdMonthText &= "                      AND (OrderDetailStockItems.StockItemId = " & SqlWrapper.Field2Long(reader.Item("StockItemID")) & ") "

                                If myControl.SalesCategoryId > 0 Then
                                    cmdMonthText &= "                      AND (OrderDetailStockItems.SalesCategoryId = " & myControl.SalesCategoryId.ToString & ") "
                                End If

                                cmdMonthText &= "                      ) AS SourceTable" & System.Environment.NewLine
                                cmdMonthText &= "PIVOT" & System.Environment.NewLine
                                cmdMonthText &= "(" & System.Environment.NewLine
                                cmdMonthText &= "SUM(Unit)" & System.Environment.NewLine
                                cmdMonthText &= "FOR MonthNumber IN ([1], [2], [3], [4], [5], [6], [7], [8], [9], [10], [11], [12])" & System.Environment.NewLine
                                cmdMonthText &= ") AS PivotTable" & System.Environment.NewLine

                                ' The using block closes this connection after each query;
                                ' CloseConnection ties its closing to the reader as well.
                                Using con As New SqlClient.SqlConnection(Me.ConnectionString)
                                    con.Open()
                                    Dim cmd As New SqlClient.SqlCommand(cmdMonthText, con)
                                    Dim myMonth As SqlClient.SqlDataReader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                                    ' If the query yields no row, MonthCount keeps the zeros left
                                    ' by the previous reset.
                                    If myMonth.HasRows Then
                                        While myMonth.Read
                                            For j As Integer = 0 To 11
                                                ' Pivot columns are named "1" to "12", so index j
                                                ' reads column j + 1.
                                                MonthCount(j) = SqlWrapper.Field2Curr(myMonth((j + 1).ToString))
                                            Next
                                        End While
                                    End If
                                End Using

                                Dim row As DataRow = Data.NewRow()
                                row("RepYear") = i
                                row("MyCodeNumber") = reader("InternalCodeNumber")
                                ' The Name column takes the order line description, not the stock
                                ' item's name.
                                row("Name") = reader("Description")
                                row("CategoryID") = reader("SalesCategoryId")
                                For j As Integer = 0 To 11
                                    row("P" & (j + 1).ToString) = MonthCount(j)
                                Next
                                Data.Rows.Add(row)

                                ' Clearing the buffer stops the next year or line from inheriting
                                ' this row's totals.
                                For j As Integer = 0 To 11
                                    MonthCount(j) = 0
                                Next

                            End If
                        Next
                    End While
                End If
            End Using
            ' Called only after every row is added, so the base class sees the full table.
            MyBase.GenerateData()
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Exposes SalesHistoryItemReport to Crystal's report cache.
    ''' </summary>
    <System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
    Public Class CachedSalesHistoryItemReport
        Inherits System.ComponentModel.Component
        Implements CrystalDecisions.ReportSource.ICachedReport
        ''' <summary>
        ''' Each call builds a new report and passes on this component's Site.
        ''' </summary>
        Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
            Dim rpt As New SalesHistoryItemReport()
            rpt.Site = Me.Site
            CreateReport = rpt
        End Function

        ''' <summary>
        ''' Returning Nothing supplies no customized cache key.
        ''' </summary>
        Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
            Dim key As String = Nothing
            GetCustomizedCacheKey = key
        End Function
        ''' <summary>
        ''' Always cacheable; the setter ignores the value, as do those of ShareDBLogonInfo and
        ''' CacheTimeOut.
        ''' </summary>
        Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
                ' Do Nothing
            End Set
        End Property
        Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
            Get
                Return False
            End Get
            Set(ByVal value As Boolean)
                ' Do Nothing
            End Set
        End Property
        ''' <summary>
        ''' Always returns Crystal's default timeout.
        ''' </summary>
        Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
            Get
                Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
            End Get
            Set(ByVal value As System.TimeSpan)
                ' Do Nothing
            End Set
        End Property
    End Class
End Namespace
