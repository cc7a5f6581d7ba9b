Imports System.Windows.Forms
Imports MelriVio.Reporting
Imports MelriVio.Reporting.CoreReports.Stock

''' <summary>
''' Tests for the stock reports, each seeding rows through the helpers of ReportTest and then
''' checking what the report loaded into its Data.
''' </summary>
Public Class StockReportTests
    Inherits ReportTest

    ''' <summary>
    ''' Inserts a StockItems row for the current site under the lowest stock category id, with
    ''' OurCost set to half the price (40 gives 20). Any extra column and value pairs in more are
    ''' appended, and the result of Ins is returned.
    ''' </summary>
    Private Function Stock(name As String, code As String, category As Integer, price As Decimal, ParamArray more() As Object) As Integer
        Return Ins("StockItems", New Object() {"SiteId", SiteId, "Name", name, "InternalCodeNumber", code, "SalesCategoryId", category,
                   "StockCategoryId", Scalar("SELECT MIN(Id) FROM StockCategories WHERE SiteId = @SiteId"), "SellingPrice1", price, "OurCost", price / 2}.Concat(more).ToArray())
    End Function

    <Fact> Public Sub PriceBookListsTheStockItemsOfThePickedCategoryWithTheirPrices()
        Dim tyres = Category("Tyres")
        Stock("Winter tyre", "T2", tyres, 150D, "Location", "A1") : Stock("All season", "T1", tyres, 120D, "Location", "A2")
        ' The inactive tyre and the item in another category are seeded so that the assertions can
        ' show they are left out.
        Stock("Old tyre", "T0", tyres, 10D, "Inactive", True) : Stock("Filter", "P1", Category("Parts"), 9D)
        Dim r = New PriceBook() With {.ConnectionString = Cs, .SiteId = SiteId, .SendToPrinter = True}
        Using form As New ReportForm()
            form.ShowReport(r)
            ' The search covers nested controls, and indexing with (0) throws if the combo box is
            ' not found.
            Dim combo = CType(r.ParameterControl.Controls.Find("SalesCategoryComboBox", True)(0), ComboBox)
            combo.SelectedIndex = combo.Items.Cast(Of SalesCategory).ToList().FindIndex(Function(c) c.Name = "Tyres")
            form.RunReport()
            Assert.Same(r.Report, form.Viewer.ReportSource)
        End Using
        ' Printing writes the report as text to the print folder.
        Dim printed = New IO.DirectoryInfo(IO.Path.Combine(IO.Path.GetTempPath(), "CrystalDecisions", "Printed")).GetFiles().OrderBy(Function(f) f.LastWriteTimeUtc).Last()
        Assert.Contains("Winter tyre" & vbTab & "T2", IO.File.ReadAllText(printed.FullName))
        Assert.Equal({"All season", "Winter tyre"}, Col(r.Data, "Name"))
        ' Values are converted with CDbl so they compare as Doubles against the expected literals.
        Assert.Equal({120.0, 150.0}, Col(r.Data, "SellingPrice1").Select(Function(v) CDbl(v)))
        Assert.StartsWith("Active: Active, Sales Category: Tyres", Text(r, "txtReportInfo"))
    End Sub

    <Fact> Public Sub GrossMarginListsActiveItemsWithCostAndPrice()
        Dim parts = Category("Parts")
        Stock("Belt", "B1", parts, 40D) : Stock("Hose", "H1", parts, 30D) : Stock("Gone", "G1", parts, 5D, "Inactive", True)
        Dim r = New GrossMargin()
        ' Chooses the second ordering option before the report runs.
        Pick(r.ParameterControl, "OrderByComboBox", 1)
        Run(r)
        Assert.Equal({"Belt", "Hose"}, Col(r.Data, "Name"))
        Assert.Equal({20.0, 15.0}, Col(r.Data, "OurCost").Select(Function(v) CDbl(v)))
    End Sub

    <Fact> Public Sub LocationListHasEachLocationOnce()
        Dim parts = Category("Parts")
        Stock("Belt", "B1", parts, 1D, "Location", "A1") : Stock("Hose", "H1", parts, 1D, "Location", "A1") : Stock("Cap", "C1", parts, 1D, "Location", "B2")
        ' Location A1 is seeded twice, and the result is sorted before comparing.
        Assert.Equal({"A1", "B2"}, Col(Run(New LocationList()).Data, "Location").OrderBy(Function(v) v))
    End Sub

    <Fact> Public Sub SalesHistoryCountsUnitsSoldPerMonth()
        Dim parts = Category("Parts")
        Dim item = Stock("Belt", "B1", parts, 40D)
        Dim c = Customer("Buyer")
        ' Each tuple is (month, units, document type id).
        For Each x In {(3, 2D, 3), (3, 1D, 3), (7, 4D, 2), (7, 100D, 1)}
            Dim o = Order(c, ServiceItem(c), "DocumentDate", New Date(2025, x.Item1, 10), "DocumentTypeId", x.Item3)
            Ins("OrderDetailStockItems", "OrderHeaderId", o, "StockItemId", item, "SalesCategoryId", parts, "Description", "Belt", "Units", x.Item2)
        Next
        Dim row = Rows(Run(New SalesHistoryCategory()).Data).Single()
        ' March sums 2 + 1 = 3. July gives 4, because the 100 units on document type 1 are not
        ' counted. January has no orders, so it gives 0.
        Assert.Equal({2025.0, 3.0, 4.0, 0.0}, {row("RepYear"), row("P3"), row("P7"), row("P1")}.Select(Function(v) CDbl(v)))
    End Sub

End Class
