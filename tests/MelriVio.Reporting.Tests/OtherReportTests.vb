Imports MelriVio.Reporting
Imports MelriVio.Reporting.CoreReports
Imports MelriVio.Reporting.CoreReports.Sales

Public Class OtherReportTests
    Inherits ReportTest

    <Fact> Public Sub OtherListHasActiveItemsWithSupplierAndCategory()
        Dim supplier = Ins("Suppliers", "SiteId", SiteId, "Name", "Acme")
        Dim fees = Category("Fees")
        Ins("OtherItems", "SiteId", SiteId, "Name", "Towing", "SalesCategoryId", fees, "SupplierId", supplier, "OurCost", 30D, "SellingPrice1", 75D)
        ' The inactive item must not appear, which Single checks.
        Ins("OtherItems", "SiteId", SiteId, "Name", "Old fee", "SalesCategoryId", fees, "Inactive", True)
        Dim row = Rows(Run(New Other.OtherList()).Data).Single()
        ' SuplierName is spelled as the report's data column names it. Cost and Selling come from
        ' OurCost and SellingPrice1.
        Assert.Equal({"Towing", "Acme", "Fees", "30", "75"}, {row("Name"), row("SuplierName"), row("Category"), CDbl(row("Cost")), CDbl(row("Selling"))}.Select(Function(v) CStr(v)))
    End Sub

    <Fact> Public Sub ServiceItemHistoryListsPartsAndLabourOfItsOrders()
        Dim c = Customer("Owner")
        Dim item = ServiceItem(c, "PlateNumber", "XYZ9")
        ' The item has two orders with different statuses. Lines from both are expected in the
        ' subreport, stock and labour alike.
        Dim o = Order(c, item, "DocumentNumber", "INV-3", "StatusId", CInt(OrderStatus.Open))
        Dim cat = Category("Parts")
        Ins("OrderDetailStockItems", "OrderHeaderId", o, "SalesCategoryId", cat, "Description", "Oil filter", "Units", 1D, "LineTotal", 12D)
        Ins("OrderDetailServiceLabour", "OrderHeaderId", o, "SalesCategoryId", cat, "Description", "Oil change", "Units", 0.5D, "LineTotal", 40D)
        Dim invoice = Order(c, item, "DocumentNumber", "INV-4", "StatusId", CInt(OrderStatus.FullCheckout))
        Ins("OrderDetailStockItems", "OrderHeaderId", invoice, "SalesCategoryId", cat, "Description", "Wiper", "Units", 2D, "LineTotal", 30D)
        ' An order for a different service item, whose lines must stay out of the history.
        Order(c, ServiceItem(c), "StatusId", CInt(OrderStatus.Open))
        Dim r = Run(New ServiceItem.ServiceItemHistory() With {.ServiceItemId = item})
        Assert.Equal("XYZ9", Rows(r.Data).Single()("PlateNumber"))
        ' The line order is not checked, so descriptions and totals are each sorted before
        ' comparing.
        Assert.Equal({"Oil change", "Oil filter", "Wiper"}, Col(r.MySubreportTable1, "Description").Cast(Of String).OrderBy(Function(d) d))
        Assert.Equal({12.0, 30.0, 40.0}, Col(r.MySubreportTable1, "LineTotal").Select(Function(v) CDbl(v)).OrderBy(Function(v) v))
    End Sub

    <Fact> Public Sub SupplierListHasActiveSuppliersByName()
        Ins("Suppliers", "SiteId", SiteId, "Name", "Zulu Parts") : Ins("Suppliers", "SiteId", SiteId, "Name", "Alpha Parts")
        Ins("Suppliers", "SiteId", SiteId, "Name", "Closed Parts", "Inactive", True)
        Dim r = New Supplier.List()
        Pick(r.ParameterControl, "OrderByComboBox", 1)
        ' Only names ending in " Parts" are kept, so other suppliers in the site do not matter.
        ' Index 1 of the order-by list sorts by name, and the inactive supplier is dropped.
        Dim names = Col(Run(r).Data, "Name").Cast(Of String).Where(Function(n) n.EndsWith(" Parts"))
        Assert.Equal({"Alpha Parts", "Zulu Parts"}, names)
        Assert.Equal("Province", Text(r, "ProvinceTextBox"))
    End Sub

    <Fact> Public Sub EfficiencyComparesHoursBilledWithHoursPaid()
        Dim tech = Ins("Technicians", "SiteId", SiteId, "Name", "Bob", "AverageHoursPerDay", 8.0)
        Dim c = Customer("Eff")
        Dim cat = Category("Labour")
        ' Labour units of 3 and 2 sit on orders with the Invoiced and Finalized statuses, and 9 on
        ' an open order. All three are dated inside the picked range.
        For Each x In {(3D, CInt(OrderStatus.Invoiced)), (2D, CInt(OrderStatus.Finalized)), (9D, CInt(OrderStatus.Open))}
            Dim o = Order(c, ServiceItem(c), "StatusId", x.Item2, "DocumentDate", New Date(2026, 3, 5))
            Ins("OrderDetailServiceLabour", "OrderHeaderId", o, "SalesCategoryId", cat, "TechnicianId", tech, "Units", x.Item1)
        Next
        Dim r = New Technician.Efficiency()
        Pick(r.ParameterControl, "StartDateTimePicker", New Date(2026, 3, 1))
        Pick(r.ParameterControl, "EndDateTimePicker", New Date(2026, 3, 15))
        Dim row = Rows(Run(r).Data).Single()
        ' HrsBilled is 3 + 2 = 5, without the open order's 9. HrsPaid is checked at 16 for a
        ' technician averaging 8 hours a day.
        Assert.Equal({"Bob", "5", "16"}, {row("Name"), CDbl(row("HrsBilled")), CDbl(row("HrsPaid"))}.Select(Function(v) CStr(v)))
    End Sub

    <Fact> Public Sub TechnicianListShowsRatesOnlyToRolesAllowedToSeeThem()
        Ins("Technicians", "SiteId", SiteId, "Name", "Bob", "AverageHourlyRate", 55D)
        Ins("Technicians", "SiteId", SiteId, "Name", "Al", "Inactive", True)
        Dim r = Run(New Technician.TechnicianList())
        Assert.Equal({"Bob"}, Col(r.Data, "Name"))
        ' The rate section is suppressed exactly when the signed-in user's role may not see
        ' technician rates. The inactive technician is not listed.
        Assert.Equal(Not Core.AuthenticatedUser.Role.TechniciansShowRate, r.Report.ReportDefinition.Sections("RateDetailSection").SectionFormat.EnableSuppress)
    End Sub

    ''' <summary>
    ''' Creates a closed invoice of 113 (100 plus 13 tax) with one Battery line and returns the
    ''' order id. The new customer's id comes back through customerId. That customer gets the site's
    ''' lowest tax profile id and a third phone number.
    ''' </summary>
    Private Function Invoice(ByRef customerId As Integer) As Integer
        customerId = Customer("Invoiced", "TaxProfileId", Scalar("SELECT MIN(Id) FROM TaxProfiles WHERE SiteId = @SiteId"), "Phone3", "555-0103")
        Dim o = Order(customerId, ServiceItem(customerId), "DocumentNumber", "INV-42", "DocumentTypeId", CInt(OrderDocumentType.Invoice),
                      "StatusId", CInt(OrderStatus.Closed), "SubTotal", 100D, "Tax1", 13D, "Total", 113D)
        Ins("OrderDetailStockItems", "OrderHeaderId", o, "SalesCategoryId", Category("Parts"), "Description", "Battery", "Units", 1D, "Price", 100D, "LineTotal", 100D)
        Return o
    End Function

    <Fact> Public Sub CustomerInvoiceShowsLinesTotalsAndAmountDue()
        Dim c As Integer, o = Invoice(c)
        Dim cash = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash)
        ' Of the 113, 50 is paid at checkout and the remaining 63 is charged to account.
        Ins("OrderCheckoutDetail", "OrderHeaderId", o, "CustomerId", c, "Amount", 50D, "PaymentTypeId", cash, "CheckoutDate", Date.Today)
        ' The rest went on account, and 20 of it was paid there at noon today.
        Dim charge = Ins("TransactionArHeader", "SiteId", SiteId, "CustomerId", c, "OrderHeaderId", o, "Amount", 63D, "TransactionDate", Date.Today, "TransactionTypeId", TypeId(TransactionTypeKind.Charge))
        Dim payment = Ins("TransactionArHeader", "SiteId", SiteId, "CustomerId", c, "Amount", -20D, "TransactionDate", Date.Today.AddHours(12), "TransactionTypeId", TypeId(TransactionTypeKind.Payment))
        Ins("TransactionArDetail", "TransactionArHeaderId", payment, "RelatedTransactionArHeaderId", charge, "OrderHeaderId", o, "Amount", -20D,
            "TransactionTypeId", TypeId(TransactionTypeKind.Payment), "TransactionDate", Date.Today.AddHours(12))
        Dim r = Run(New DocumentCustomerStyle1() With {.OrderHeaderId = o})
        Dim head = Rows(r.Data).Single()
        ' AmountDue is 113 - 50 - 20 = 43: the checkout payment and the account payment both
        ' reduce it.
        Assert.Equal({"INV-42", "Invoiced", "113", "43", "555-0103"}, {head("DocumentNumber"), head("LastName"), CDbl(head("Total")), CDbl(head("AmountDue")), head("Phone3")}.Select(Function(v) CStr(v)))
        Assert.Equal({"Battery"}, Col(r.StockDetailDataTable, "Description"))
        Dim invoiceText = CStr(Scalar("SELECT InvoiceText FROM DocumentTypes WHERE SiteId = @SiteId"))
        ' The document title and number label come from the site's DocumentTypes InvoiceText, the
        ' label with " #:" appended.
        Assert.Equal({invoiceText, invoiceText & " #:"}, {Text(r, "DocumentNameTextbox"), Text(r, "DocumentNumberTextbox")})
        Assert.Equal(Scalar("SELECT MIN(Tax1Name) FROM TaxProfiles WHERE SiteId = @SiteId") & ":", Text(r, "Tax1DescriptionTextbox"))
        Assert.False(r.Report.ReportDefinition.ReportObjects("AmountPaidTextBox").ObjectFormat.EnableSuppress)
        ' The amount-paid box is shown and the authorization section is hidden on this invoice.
        Assert.True(r.Report.ReportDefinition.Sections("AuthorizationSection").SectionFormat.EnableSuppress)
    End Sub

    <Fact> Public Sub InvoiceOfACustomerWithoutATaxProfileHidesTheTaxNames()
        Dim c = Customer("Untaxed")
        ' No TaxProfileId is given, so both tax label boxes are expected to be suppressed.
        Dim o = Order(c, ServiceItem(c), "DocumentNumber", "INV-43", "DocumentTypeId", CInt(OrderDocumentType.Invoice), "StatusId", CInt(OrderStatus.Closed), "Total", 100D)
        Dim r = Run(New DocumentCustomerStyle1() With {.OrderHeaderId = o})
        Assert.True(r.Report.ReportDefinition.ReportObjects("Tax1DescriptionTextbox").ObjectFormat.EnableSuppress)
        Assert.True(r.Report.ReportDefinition.ReportObjects("Tax2DescriptionTextbox").ObjectFormat.EnableSuppress)
    End Sub

    <Fact> Public Sub TechnicianCopyAndSiteInvoiceLayoutsUseTheSameOrder()
        Dim c As Integer, o = Invoice(c)
        Dim tech = Run(New DocumentTechnicianStyle1() With {.OrderHeaderId = o})
        ' The technician copy of the same order is titled with RepairOrderText instead of
        ' InvoiceText.
        Assert.Equal(CStr(Scalar("SELECT RepairOrderText FROM DocumentTypes WHERE SiteId = @SiteId")), Text(tech, "DocumentNameTextbox"))
        ' Looking the layout up by name returns a DocumentCustomerStyle4. The order is set through
        ' ICustomerInvoice, because the lookup's result is typed as the base class.
        Dim r = ReportBase.GetInvoiceReport(Nothing, "DocumentCustomerStyle4")
        CType(r, ICustomerInvoice).OrderHeaderId = o
        Run(r)
        Assert.IsType(Of DocumentCustomerStyle4)(r)
        ' Nothing is paid against this invoice, so the amount due is the full 113.
        Assert.Equal(113.0, CDbl(Rows(r.Data).Single()("AmountDue")))
        Assert.NotNull(CType(r, ICustomerInvoice).Thumbnail)
    End Sub

End Class
