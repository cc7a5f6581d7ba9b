Imports MelriVio.Reporting.CoreReports.Customer

Public Class CustomerReportTests
    Inherits ReportTest

    ''' <summary>
    ''' Inserts a charge or payment header for the test site at noon of the given day and returns
    ''' its identity. The type id is looked up for this site. Extra column and value pairs in more
    ''' are added last, so they override the defaults because Ins keeps a later pair.
    ''' </summary>
    Private Function Ar(customerId As Integer, amount As Decimal, day As Date, kind As TransactionTypeKind, ParamArray more() As Object) As Integer
        Return Ins("TransactionArHeader", New Object() {"SiteId", SiteId, "CustomerId", customerId, "Amount", amount,
                   "TransactionDate", day.Date.AddHours(12), "TransactionTypeId", TypeId(kind)}.Concat(more).ToArray())
    End Function

    ''' <summary>A payment of the charge: its own header, and a detail line pointing at the charge.</summary>
    Private Function Pay(customerId As Integer, charge As Integer, orderId As Integer, amount As Decimal, day As Date) As Integer
        ' The payment header carries the negated amount, cash as its payment type and receipt
        ' number 55, which the receipt test reads back.
        Dim p = Ar(customerId, -amount, day, TransactionTypeKind.Payment, "PaymentTypeId", PaymentTypeWrapper.GetId(PaymentTypeKind.Cash), "ReceiptNumber", 55)
        ' The detail row ties the payment to the charge through RelatedTransactionArHeaderId and
        ' to the order, again with the negated amount. This is the link that the receipt,
        ' statement and outstanding reports follow.
        Ins("TransactionArDetail", "TransactionArHeaderId", p, "RelatedTransactionArHeaderId", charge, "OrderHeaderId", orderId, "Amount", -amount,
            "TransactionTypeId", TypeId(TransactionTypeKind.Payment), "TransactionDate", day.Date.AddHours(12), "Reference", "INV-7")
        Return p
    End Function

    <Fact> Public Sub AgedListPutsInvoicesInTheirBuckets()
        Dim c = Customer("Aged")
        ' The panel takes the last day of the picked month as the as-at date.
        Dim asAt = New Date(2026, 3, 31)
        ' The offsets from 2026-03-31 put 100 on Feb 14, 20 on Mar 26, 7 on Dec 21 2025, and 9 on
        ' Apr 1, which is after the as-at date.
        For Each x In {(100D, -45), (20D, -5), (7D, -100), (9D, 1)}
            Ar(c, x.Item1, asAt.AddDays(x.Item2), TransactionTypeKind.Charge)
        Next
        ' One second before the Sixty bucket's first second still belongs to Ninety.
        Ins("TransactionArHeader", "SiteId", SiteId, "CustomerId", c, "Amount", 3D, "TransactionDate", New Date(2025, 12, 31, 23, 59, 56), "TransactionTypeId", TypeId(TransactionTypeKind.Charge))
        Dim r = New AccountAgedList()
        Pick(r.ParameterControl, "AsAtDateTimePicker", New Date(2026, 3, 10))
        Dim row = Rows(Run(r).Data).Single()
        Assert.Equal("Aged, Ann", row("Name"))
        ' Zero holds 20, Thirty holds 100 and Ninety holds 10, which is the 7 plus the
        ' late-December 3. Balance is 139, so the 9 dated after the as-at date counts in the
        ' balance but in no bucket. Name comes as last name, a comma, then first name.
        Assert.Equal({20.0, 100.0, 0.0, 10.0, 139.0}, {row("Zero"), row("Thirty"), row("Sixty"), row("Ninety"), row("Balance")}.Select(Function(v) CDbl(v)))
    End Sub

    <Fact> Public Sub CreditSumsChargesOfChargeableCustomers()
        Dim c = Customer("Credit", "AllowCharge", True, "MaxBalance", 500D)
        ' Only the customer with AllowCharge set produces a row, and CreditUsed adds both of its
        ' charges: 40 + 30 = 70. Single fails if NoCharge's 10 gets through.
        Ar(c, 40D, Date.Today, TransactionTypeKind.Charge) : Ar(c, 30D, Date.Today, TransactionTypeKind.Charge)
        Ar(Customer("NoCharge"), 10D, Date.Today, TransactionTypeKind.Charge)
        Dim row = Rows(Run(New Credit()).Data).Single()
        Assert.Equal("Credit", row("LastName"))
        Assert.Equal(70.0, CDbl(row("CreditUsed")))
    End Sub

    <Fact> Public Sub ListFiltersChargeCustomersAndOrdersByName()
        Customer("Zed", "AllowCharge", True) : Customer("Abe", "AllowCharge", True)
        Customer("Cash") : Customer("Gone", "AllowCharge", True, "Inactive", True)
        ' AllowCharge limits the list to charge customers, so Cash is dropped, and Gone is dropped
        ' for being inactive. Order-by index 1 sorts by last name and also sets the title to
        ' Charge List.
        Dim r = New List() With {.AllowCharge = True}
        Pick(r.ParameterControl, "OrderByComboBox", 1)
        Run(r)
        Assert.Equal({"Abe", "Zed"}, Col(r.Data, "LastName"))
        Assert.Equal("Charge List", Text(r, "txtReportTitle"))
    End Sub

    <Fact> Public Sub OutstandingListsChargesWithABalanceAndTheirLastPayment()
        Dim c = Customer("Owing")
        Dim o = Order(c, ServiceItem(c), "DocumentNumber", "INV-7", "Total", 80D)
        ' Only this charge has a CurrentBalance, 50, and Single shows that the second charge of 60
        ' on the same order is not listed.
        Dim charge = Ar(c, 80D, Date.Today.AddDays(-20), TransactionTypeKind.Charge, "OrderHeaderId", o, "CurrentBalance", 50D)
        Ar(c, 60D, Date.Today, TransactionTypeKind.Charge, "OrderHeaderId", o)
        Pay(c, charge, o, 30D, Date.Today.AddDays(-3))
        ' An earlier payment of a smaller amount, which MAX of the negative amounts would pick.
        Pay(c, charge, o, 20D, Date.Today.AddDays(-10))
        Dim row = Rows(Run(New OutstandingChargedInvoice()).Data).Single()
        ' Make comes from the ServiceItem helper's default. The last payment is the most recent
        ' one, 30 paid three days ago, not the 20 paid ten days ago. Its amount is stored as a
        ' negative, hence Math.Abs.
        Assert.Equal({"INV-7", "Ford", "50", "30"}, {row("DocumentNumber"), row("Make"), row("CurrentBalance"), Math.Abs(CDbl(row("LastPaymentAmount")))}.Select(Function(v) CStr(v)))
        Assert.Equal(Date.Today.AddDays(-3), CDate(row("LastPaymentDate")).Date)
    End Sub

    <Fact> Public Sub ReceiptShowsThePaymentAndTheInvoicesItPays()
        Dim c = Customer("Payer")
        Dim o = Order(c, ServiceItem(c), "DocumentNumber", "INV-7", "Total", 80D)
        Dim charge = Ar(c, 80D, Date.Today.AddDays(-20), TransactionTypeKind.Charge, "OrderHeaderId", o)
        ' The receipt is generated for the payment header that Pay returns.
        Dim r = Run(New Receipt() With {.TransactionArHeaderId = Pay(c, charge, o, 30D, Date.Today)})
        Dim head = Rows(r.Data).Single()
        Assert.Equal({"55", "-30", "Payer"}, {head("ReceiptNumber"), CDbl(head("Amount")), head("LastName")}.Select(Function(v) CStr(v)))
        Dim line = Rows(r.AccountsReceivableReceiptDetailSubreport).Single()
        ' The detail subreport has one line for the paid invoice: 30 paid against an 80 total,
        ' with nothing paid before.
        Assert.Equal({30.0, 80.0, 0.0}, {line("Amount"), line("Total"), line("PreviousPayments")}.Select(Function(v) CDbl(v)))
    End Sub

    <Fact> Public Sub AccountHistoryHasBalanceForwardChargesAndPointOfSalePayments()
        Dim c = Customer("History")
        Dim start = Date.Today.AddDays(-10)
        Dim cash = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash)
        ' The 100 charge falls five days before the start date, so it only shows up as the
        ' balance-forward row.
        Ar(c, 100D, start.AddDays(-5), TransactionTypeKind.Charge, "PaymentTypeId", cash)
        Ar(c, 40D, start.AddDays(2), TransactionTypeKind.Charge, "PaymentTypeId", cash)
        ' A charge at the start date's midnight is listed once, not also carried in the balance forward.
        Ins("TransactionArHeader", "SiteId", SiteId, "CustomerId", c, "Amount", 15D, "TransactionDate", start, "TransactionTypeId", TypeId(TransactionTypeKind.Charge), "PaymentTypeId", cash)
        Dim o = Order(c, ServiceItem(c), "DocumentNumber", "INV-9")
        Ins("OrderCheckoutDetail", "OrderHeaderId", o, "CustomerId", c, "Amount", 25D, "PaymentTypeId", cash, "OriginalPaymentTypeId", cash, "CheckoutDate", start.AddDays(3))
        Dim r = New AccountHistory() With {.CustomerId = c}
        Pick(r.ParameterControl, "StartDateTimePicker", start)
        Pick(r.ParameterControl, "EndDateTimePicker", Date.Today)
        Run(r)
        ' Rows run by date: the balance forward (100 only, not 115), the 15 at the start's
        ' midnight, the 40 two days later, then the point-of-sale checkout. The checkout has no
        ' Amount and carries its 25 in PosAmount.
        Assert.Equal({"BF", "AR", "AR", "POS"}, Col(r.Data, "TransactionCode"))
        Assert.Equal({"100", "15", "40", ""}, Col(r.Data, "Amount").Select(Function(v) CStr(If(IsDBNull(v), "", v))))
        ' The balance-forward row takes the date of the carried charge, noon five days before the
        ' start.
        Assert.Equal(start.AddDays(-5).AddHours(12), CDate(Rows(r.Data)(0)("TransactionDate")))
        Assert.Equal(25.0, CDbl(Rows(r.Data)(3)("PosAmount")))
    End Sub

    <Fact> Public Sub StatementShowsEachChargeWithItsPaymentsAndBalance()
        Dim c = Customer("Statement")
        Dim o = Order(c, ServiceItem(c), "DocumentNumber", "INV-7")
        ' The 80 charge is on Mar 5, and its payments are on Mar 20 and Apr 2.
        Dim charge = Ar(c, 80D, New Date(2026, 3, 5), TransactionTypeKind.Charge, "OrderHeaderId", o, "Reference", "INV-7")
        Pay(c, charge, o, 30D, New Date(2026, 3, 20))
        Pay(c, charge, o, 10D, New Date(2026, 4, 2))
        Dim r = New AccountStatements()
        r.CustomerId.Add(c)
        Pick(r.ParameterControl, "AsAtDateTimePicker", New Date(2026, 3, 15))
        Dim row = Rows(Run(r).Data).Single()
        ' The picked Mar 15 still counts the Mar 20 payment but not the Apr 2 one, so Payments is
        ' -30 and InvoiceBalance is 80 - 30 = 50. Description joins the service item's default
        ' year, make and model.
        Assert.Equal({80.0, -30.0, 50.0}, {row("Amount"), row("Payments"), row("InvoiceBalance")}.Select(Function(v) CDbl(v)))
        Assert.Equal("2010 Ford F150", row("Description"))
    End Sub

End Class
