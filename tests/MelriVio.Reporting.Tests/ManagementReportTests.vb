Imports System.Reflection
Imports System.Windows.Forms
Imports MelriVio.Reporting.CoreReports.Management

Public Class ManagementReportTests
    Inherits ReportTest

    <Fact> Public Sub CategoryListHasTheActiveCategoriesByName()
        Category("Zeta Tyres") : Category("Old", "Inactive", True)
        ' Only membership and sort order are checked, so other categories in the site do not
        ' affect the result. The sort comparison ignores case.
        Dim names = Col(Run(New CategoryList()).Data, "Name").Cast(Of String).ToList()
        Assert.Contains("Zeta Tyres", names)
        Assert.DoesNotContain("Old", names)
        Assert.Equal(names.OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase), names)
    End Sub

    <Fact> Public Sub InspectionsDueListsServiceItemsDueThatDay()
        Dim c = Customer("Due")
        ' ABC1 is due at 10:00 on the picked day and is listed. LATER is due the day after and is
        ' not.
        ServiceItem(c, "PlateNumber", "ABC1", "InspectionDue", Date.Today.AddDays(7).AddHours(10))
        ServiceItem(c, "PlateNumber", "LATER", "InspectionDue", Date.Today.AddDays(8))
        ' Serviced once it had come due: listed only when the panel's check box asks for it.
        ServiceItem(c, "PlateNumber", "DONE", "InspectionDue", Date.Today.AddDays(7), "LastServiced", Date.Today.AddDays(7).AddHours(12))
        Dim r = New InspectionsDue()
        Pick(r.ParameterControl, "DueDateTimePicker", Date.Today.AddDays(7))
        ' Without the check box, DONE is left out because it was serviced after coming due.
        Assert.Equal({"ABC1"}, Col(Run(r).Data, "PlateNumber"))
        ' Find searches nested controls. Checking the box and running again regenerates the data
        ' with serviced items included. The order of that result is not part of the check, so it
        ' is sorted.
        CType(r.ParameterControl.Controls.Find("includeCheckBox", True)(0), CheckBox).Checked = True
        Assert.Equal({"ABC1", "DONE"}, Col(Run(r).Data, "PlateNumber").OrderBy(Function(x) x))
        Assert.IsType(Of InspectionsDueReport)(r.Report)
    End Sub

    <Fact> Public Sub LabourCodeListsCodesWithTheirSubItems()
        Dim item = Ins("LabourItems", "SiteId", SiteId, "Code", "BR", "Description", "Brakes", "SalesCategoryId", Category("Labour"))
        Ins("LabourSubItems", "SiteId", SiteId, "LabourItemId", item, "Description", "Rotors", "Amount", 120D)
        Ins("LabourSubItems", "SiteId", SiteId, "LabourItemId", item, "Description", "Pads", "Amount", 80D)
        Dim r = Run(New LabourCode())
        ' Only code BR's lines are taken, so other labour codes in the site do not matter. Its
        ' sub-items come sorted by description, Pads (80) before Rotors (120).
        Dim lines = Rows(r.Data).Where(Function(x) CStr(x("Code")) = "BR").ToArray()
        Assert.Equal({"Pads", "Rotors"}, lines.Select(Function(x) x("SubCategoryDescription")))
        Assert.Equal({80.0, 120.0}, lines.Select(Function(x) CDbl(x("SubCategoryAmount"))))
        Assert.Equal("Labour Code List", Text(r, "txtReportTitle"))
    End Sub

    <Fact> Public Sub ReconciliationTotalsSalesAndCostPerCategory()
        Dim cat = Category("Parts X")
        ' The order o carries the tax and both detail kinds, and the loop adds one stock line to
        ' each of three more invoices with other statuses. The open order's 999 line is expected
        ' to stay out of every total.
        Dim c = Customer("Recon")
        Dim o = Order(c, ServiceItem(c), "StatusId", CInt(OrderStatus.FullCheckout), "DocumentTypeId", CInt(OrderDocumentType.Invoice), "SubTotal", 150D, "Tax1", 15D)
        Ins("OrderDetailStockItems", "OrderHeaderId", o, "SalesCategoryId", cat, "Units", 2D, "LineTotal", 100D, "Cost", 30D)
        Ins("OrderDetailServiceLabour", "OrderHeaderId", o, "SalesCategoryId", cat, "Units", 1D, "LineTotal", 50D, "Cost", 0D)
        For Each invoice In {(OrderStatus.ChargedToAccount, 20D), (OrderStatus.PartialCheckout, 10D), (OrderStatus.Closed, 5D)}
            Dim other = Order(c, ServiceItem(c), "StatusId", CInt(invoice.Item1), "DocumentTypeId", CInt(OrderDocumentType.Invoice), "SubTotal", invoice.Item2)
            Ins("OrderDetailStockItems", "OrderHeaderId", other, "SalesCategoryId", cat, "Units", 1D, "LineTotal", invoice.Item2, "Cost", 1D)
        Next
        Dim open = Order(c, ServiceItem(c), "StatusId", CInt(OrderStatus.Open))
        Ins("OrderDetailStockItems", "OrderHeaderId", open, "SalesCategoryId", cat, "Units", 1D, "LineTotal", 999D, "Cost", 1D)
        Ins("PaidOuts", "SiteId", SiteId, "TransactionDate", Date.Today.AddHours(8), "Payee", "Courier", "Amount", 12D)
        Dim cash = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash)
        Ins("OrderCheckoutDetail", "OrderHeaderId", o, "Amount", 40D, "PaymentTypeId", cash, "OriginalPaymentTypeId", cash, "CheckoutDate", Date.Today.AddHours(10))
        Dim r = Run(New Reconciliation())
        Dim row = Rows(r.Data).Single(Function(x) CStr(x("SalesCategoryName")) = "Parts X")
        ' Sales are 100 + 50 + 20 + 10 + 5 = 185. Cost is units times unit cost: 2 × 30 + 1 × 0 +
        ' 1 + 1 + 1 = 63. Tax1 is the 15 on o only.
        Assert.Equal({185.0, 63.0}, {CDbl(row("TotalSalesAmount")), CDbl(row("CostOfSales"))})
        Assert.Equal({63.0, 185.0, 15.0}, {r.TotalCostOfSales, r.TotalSales, r.TotalTax1Collected})
        Assert.Equal(50.0, CDbl(Rows(r.LabourCategorySalesDetailSubreport).Single()("LabourTotal")))
        Assert.Equal("Courier", Rows(r.TotalCashPaidOutSubreport).Single()("Payee"))
        ' The amount accounted for, 28, equals the 40 cash checkout less the 12 paid out to the
        ' courier.
        Assert.Equal(28.0, CDbl(Rows(r.TotalSalesAccountedForSubreport)(0)("AmountAccountedFor")))
    End Sub

    <Fact> Public Sub ReconciliationWeeksRunFromMondayToTheEndOfSunday()
        Dim panel = New Reconciliation().ParameterControl
        For Each item In {"ThisWeekToolStripMenuItem", "LastWeekToolStripMenuItem"}
            ' The menu items are non-public properties of the panel, so reflection reads them, and
            ' PerformClick runs their handlers as a click would.
            CType(panel.GetType().GetProperty(item, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(panel), ToolStripItem).PerformClick()
            Dim first = CType(panel.Controls.Find("StartDateTimePicker", True)(0), DateTimePicker).Value
            Dim last = CType(panel.Controls.Find("EndDateTimePicker", True)(0), DateTimePicker).Value
            Assert.Equal(DayOfWeek.Monday, first.DayOfWeek)
            ' The end is six days after the Monday at 23:59:59, so all of Sunday is inside the
            ' range.
            Assert.Equal(first.Date.AddDays(6).AddHours(23).AddMinutes(59).AddSeconds(59), last)
        Next
    End Sub

    <Fact> Public Sub UnresolvedListsOpenAttentionItemsSinceTheStartDate()
        Dim c = Customer("Attention")
        Dim item = ServiceItem(c)
        Dim o = Order(c, item, "DocumentNumber", "WO-1", "DocumentTypeId", 1, "StatusId", 1)
        Ins("OrderDetailNeedAttention", "OrderHeaderId", o, "Description", "Brake light", "Comment", "rear")
        ' A resolved item is not listed.
        Ins("OrderDetailNeedAttention", "OrderHeaderId", o, "Description", "Wipers", "Resolved", True)
        ' A second order of the same vehicle has its own order detail row, whose Id is not the vehicle's.
        Ins("OrderDetailNeedAttention", "OrderHeaderId", Order(c, item, "DocumentNumber", "WO-2", "DocumentTypeId", 1, "StatusId", 1), "Description", "Horn")
        Dim r = New UnresolvedAttentionItems()
        Pick(r.ParameterControl, "StartDateTimePicker", Date.Today.AddDays(-2))
        ' Both open items are listed, including Horn on the second order of the same vehicle, each
        ' with its own order number. The row order is not checked, so the joined strings are
        ' sorted.
        Assert.Equal({"Brake light WO-1 Attention", "Horn WO-2 Attention"},
                     Rows(Run(r).Data).Select(Function(x) String.Join(" ", x("Description"), x("DocumentNumber"), x("LastName"))).OrderBy(Function(x) x))
    End Sub

    <Fact> Public Sub VoidListsVoidedOrdersInTheRange()
        Dim c = Customer("Void")
        Order(c, ServiceItem(c), "DocumentNumber", "V-1", "StatusId", 2, "VoidReason", "duplicate", "Total", 45D)
        ' V-OLD is dated 40 days back, outside the five-day range picked below, and OPEN has a
        ' different status. That leaves V-1 as the single row.
        Order(c, ServiceItem(c), "DocumentNumber", "V-OLD", "StatusId", 2, "DocumentDate", Date.Today.AddDays(-40))
        Order(c, ServiceItem(c), "DocumentNumber", "OPEN", "StatusId", 1)
        Dim r = New Void()
        Pick(r.ParameterControl, "StartDateTimePicker", Date.Today.AddDays(-5))
        Pick(r.ParameterControl, "EndDateTimePicker", Date.Today)
        Dim row = Rows(Run(r).Data).Single()
        Assert.Equal({"V-1", "duplicate", "45"}, {row("DocumentNumber"), row("VoidReason"), CDbl(row("Total"))}.Select(Function(v) CStr(v)))
    End Sub

End Class
