/*
 * Tests that drive the order windows and the main window's Orders list through ribbon and menu
 * clicks, then read the database back to check statuses, links, totals, payments and account
 * transactions. Each test calls TestApp.BehindGate, seeds documents with Document, and runs its
 * window steps inside Ui.Run. Dialog answers (Dialogs.Answer) and form handlers (Dialogs.Handle)
 * are set up before the click that raises them, and Dialogs.Messages and Dialogs.Shown are read
 * afterwards. Once Ui.Run returns, a fresh data context checks what was stored. The helpers Open,
 * OrdersList, Bar, Shown, Checkout, Void, Menu, Report and Printed hold the steps the tests share.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Reporting;
using MelriVio.Reporting.CoreReports.Sales;
using XtremeCommandBars;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Jobs 28-35: closing estimates, completing, checking out, crediting, voiding, duplicating and printing documents.</summary>
    public class OrderLifecycleTests
    {
        /// <summary>A document of Ann Lee (who may charge) with one taxed other-item line of 100.00: total 105.00 at the site's 5 %.</summary>
        static int Document(OrderDocumentType type, OrderStatus status, decimal paid = 0)
        {
            // Each call uses its own data context and submits before returning. Callers only get
            // the new header's Id, so any later reads must load it again.
            using (var dc = TestApp.Db())
            {
                var site = dc.Sites.Single(p => p.Id == Properties.Settings.Default.CurrentSiteId);
                // The first customer of the site is reused if one exists, so every document seeded
                // in one test belongs to the same customer. This is why later tests can use
                // dc.Customers.Single().
                var customer = dc.Customers.FirstOrDefault(p => p.SiteId == site.Id) ?? new Customer { SiteId = site.Id, FirstName = "Ann", LastName = "Lee",
                    Email = "ann@example.com", AllowCharge = true, CustomerTypeId = (int)CustomerType.Person, TaxProfile = site.Setting.TaxProfile };
                // A fresh other item is made on each call. It is saved along with the detail line
                // that refers to it.
                var item = new OtherItem { SiteId = site.Id, Name = "Towing", SalesCategoryId = site.Setting.PartSalesCategory.Id, SellingPrice1 = 100m };
                // The totals are set directly rather than computed: 100.00 of other items plus
                // 5.00 tax gives 105.00. The document number is the type name plus "-1", for
                // example "Invoice-1", and the date is a day back.
                var order = new OrderHeader { Site = site, Interaction = new Interaction { Site = site }, OrderDetailCustomer = new OrderDetailCustomer { Customer = customer },
                    CustomerName = "Ann Lee", DocumentType = type, Status = status, DocumentDate = DateTime.Now.AddDays(-1), DocumentNumber = type + "-1", Notes = "Tow in",
                    TotalOther = 100m, SubTotal = 100m, Tax1 = 5m, Total = 105m };
                dc.OrderHeaders.InsertOnSubmit(order);
                // This first submit gives the header its Id, which the detail line below needs for
                // OrderHeaderId.
                dc.SubmitChanges();
                dc.GetTable<OrderDetailOtherItem>().InsertOnSubmit(new OrderDetailOtherItem { OrderHeaderId = order.Id, OtherItem = item, SalesCategoryId = item.SalesCategoryId,
                    Description = "Towing", Units = 1, Price = 100m, LineTotal = 100m, Tax1 = true });
                // A nonzero paid amount is stored as one cash checkout line. For example, 40 paid
                // leaves 65.00 of the 105.00 due.
                if (paid != 0)
                    order.OrderCheckoutDetails.Add(new OrderCheckoutDetail { Amount = paid, CheckoutDate = DateTime.Now, CustomerId = customer.Id,
                        PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash) });
                dc.SubmitChanges();
                return order.Id;
            }
        }

        static OrderForm Open(int id)
        {
            // Setting Id before Show makes the window open the stored document.
            var form = new OrderForm { Id = id };
            form.Show();
            // Pumping messages lets the window's load handlers run before the caller reads its
            // controls.
            Application.DoEvents();
            return form;
        }

        /// <summary>The main window on its Orders tab, all documents listed, these selected.</summary>
        static MainForm OrdersList(params int[] selected)
        {
            // The view filter is set to All before MainForm is made, so documents of any status,
            // such as Invoiced ones, are in the list and can be selected.
            Properties.Settings.Default.ViewFilter = ViewOrderStatus.All;
            var form = new MainForm();
            form.Show();
            Application.DoEvents();
            Ribbon.Click(form, Bar(form).OrdersTab.Caption);
            var list = TestApp.Field<OrderListUserControl>(form, "orderListUserControl1");
            // The list may still be loading after the tab click. Messages are pumped while IsBusy
            // is true, for at most 30 seconds.
            for (var end = DateTime.Now.AddSeconds(30); list.IsBusy && DateTime.Now < end; )
                Application.DoEvents();
            var view = TestApp.Field<ListView>(list, "listView");
            foreach (var id in selected)
                view.SelectedIndices.Add(list.Cache.FindIndex(p => p.Id == id));
            return form;
        }

        static RibbonBarWrapper Bar(Form form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        /// <summary>The amount a text box of the order window shows (Mono ignores the bindings' N2 format).</summary>
        static decimal Shown(Form form, string textBox)
        {
            // Parses the text as shown, so "105.00" becomes 105. The OrderForm cast means it only
            // works on order windows.
            return decimal.Parse(TestApp.Field<TextBox>(((OrderForm)form).DataItemControl, textBox).Text);
        }

        [Fact]
        public void ConvertingAnEstimateMakesALinkedOrderAndCancellingOneKeepsIt()
        {
            TestApp.BehindGate();
            int estimateId = Document(OrderDocumentType.Estimate, OrderStatus.EstimateSent);
            int cancelledId = Document(OrderDocumentType.Estimate, OrderStatus.EstimateSent);
            int orderId = 0;
            Ui.Run(() =>
            {
                var estimate = Open(estimateId);
                Assert.Equal(105m, Shown(estimate, "totalOrderTextBox"));
                // Yes is given ahead of the click to confirm the conversion that
                // ConvertEstimateButton asks for.
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(estimate, Bar(estimate).ConvertEstimateButton);
                // Converting closes the estimate's window and opens the new order as the only
                // OrderForm.
                Assert.True(estimate.IsDisposed);
                var order = Application.OpenForms.OfType<OrderForm>().Single();
                orderId = order.Id;
                Assert.Equal(105m, Shown(order, "totalOrderTextBox"));
                Assert.StartsWith("Order - ", order.Text);
                order.Close();

                var cancelled = Open(cancelledId);
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(cancelled, Bar(cancelled).CancelEstimateButton);
                Assert.True(cancelled.IsDisposed);
            });
            using (var dc = TestApp.Db())
            {
                var source = dc.OrderHeaders.Single(p => p.Id == estimateId);
                var order = dc.OrderHeaders.Single(p => p.Id == orderId);
                Assert.Equal(OrderStatus.EstimateConverted, source.Status);
                // The new order copies the estimate's total, tax, notes and interaction, and
                // points back to it through DocumentLinkId.
                Assert.Equal(new object[] { OrderDocumentType.Order, OrderStatus.Open, estimateId, source.InteractionId, 105m, 5m, "Tow in" },
                    new object[] { order.DocumentType, order.Status, order.DocumentLinkId, order.InteractionId, order.Total, order.Tax1, order.Notes });
                Assert.Equal(100m, dc.GetTable<OrderDetailOtherItem>().Single(p => p.OrderHeaderId == orderId).LineTotal);
                // Cancelling does not make a new document. The estimate's status becomes
                // EstimateCancelled.
                Assert.Equal(OrderStatus.EstimateCancelled, dc.OrderHeaders.Single(p => p.Id == cancelledId).Status);
            }
        }

        [Fact]
        public void CompletingAnOrderMakesAnInvoiceDueForItsTotal()
        {
            TestApp.BehindGate();
            int orderId = Document(OrderDocumentType.Order, OrderStatus.Open);
            int invoiceId = 0;
            Ui.Run(() =>
            {
                var order = Open(orderId);
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(order, Bar(order).CompleteOrderButton);
                Assert.True(order.IsDisposed);
                var invoice = Application.OpenForms.OfType<OrderForm>().Single();
                invoiceId = invoice.Id;
                // On the new invoice, textBox1 shows 0 paid and textBox2 shows 105 due, the status
                // reads Partial Checkout, and checkout is enabled.
                Assert.Equal(new object[] { 105m, 0m, 105m, "Partial Checkout", true },
                    new object[] { Shown(invoice, "totalOrderTextBox"), Shown(invoice, "textBox1"), Shown(invoice, "textBox2"),
                        TestApp.Field<TextBox>(invoice.DataItemControl, "statusDescriptionTextBox").Text, Bar(invoice).CheckoutOrderButton.Enabled });
                // The history lists the source order's number before the invoice's own number.
                // INV0001 is the first number given to a generated invoice.
                Assert.Equal(new[] { "Order-1", "INV0001" }, TestApp.Field<ListView>(TestApp.Field<DocumentHistoryUserControl>(invoice.DataItemControl, "documentHistoryUserControl1"), "listView")
                    .Items.Cast<ListViewItem>().Select(p => p.Text));
                invoice.Close();
            });
            using (var dc = TestApp.Db())
            {
                var invoice = dc.OrderHeaders.Single(p => p.Id == invoiceId);
                Assert.Equal(OrderStatus.Invoiced, dc.OrderHeaders.Single(p => p.Id == orderId).Status);
                Assert.Equal(new object[] { OrderDocumentType.Invoice, OrderStatus.PartialCheckout, orderId, 105m, "INV0001" },
                    new object[] { invoice.DocumentType, invoice.Status, invoice.DocumentLinkId, invoice.Total, invoice.DocumentNumber });
                Assert.Equal(100m, dc.GetTable<OrderDetailOtherItem>().Single(p => p.OrderHeaderId == invoiceId).LineTotal);
            }
        }

        [Fact]
        public void ZeroTotalsNeedASecondYesToConvertAndCompleteFullyCheckedOut()
        {
            TestApp.BehindGate();
            int[] ids = { Document(OrderDocumentType.Estimate, OrderStatus.EstimateSent), Document(OrderDocumentType.Order, OrderStatus.Open) };
            using (var dc = TestApp.Db())
            {
                // This removes every other-item line and zeroes the totals of every header, which
                // covers both documents seeded above.
                dc.GetTable<OrderDetailOtherItem>().DeleteAllOnSubmit(dc.GetTable<OrderDetailOtherItem>());
                foreach (var o in dc.OrderHeaders)
                    o.TotalOther = o.SubTotal = o.Tax1 = o.Total = 0;
                dc.SubmitChanges();
            }
            Ui.Run(() =>
            {
                var estimate = Open(ids[0]);
                // Two answers are queued: Yes to the conversion and No to a second question about
                // the zero total. The estimate therefore stays EstimateSent, and two messages are
                // counted.
                Dialogs.Answer(DialogResult.Yes);
                Dialogs.Answer(DialogResult.No);
                Ribbon.Click(estimate, Bar(estimate).ConvertEstimateButton);
                Assert.Equal(2, Dialogs.Messages.Count);
                estimate.Close();
                var order = Open(ids[1]);
                // A single Yes completes the zero order. Its invoice is then expected to be
                // FullCheckout at once, since nothing is due.
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(order, Bar(order).CompleteOrderButton);
                Application.OpenForms.OfType<OrderForm>().Single().Close();
            });
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { (int)OrderStatus.EstimateSent, (int)OrderStatus.Invoiced, (int)OrderStatus.FullCheckout }, dc.OrderHeaders.OrderBy(p => p.Id).Select(p => p.StatusId));
        }

        /// <summary>Pays through the window's Checkout: each (type, card, amount) is added, a receipt asked for a charge, then Checkout pressed.</summary>
        static void Checkout(int id, params Tuple<string, string, decimal>[] payments)
        {
            var form = Open(id);
            // The handler runs when the CheckoutForm is shown. For each (payment type name, card
            // name or null, amount) it selects the type and card, types the amount and presses
            // Add.
            Dialogs.Handle<CheckoutForm>(f =>
            {
                var types = TestApp.Field<ComboBox>(f, "paymentTypeComboBox");
                var cards = TestApp.Field<ComboBox>(f, "creditCardComboBox");
                foreach (var p in payments)
                {
                    types.SelectedItem = types.Items.Cast<PaymentType>().Single(t => t.Name == p.Item1);
                    if (p.Item2 != null)
                        cards.SelectedItem = cards.Items.Cast<CreditCard>().Single(c => c.Name == p.Item2);
                    TestApp.Field<TextBox>(f, "amountTextBox").Text = p.Item3.ToString();
                    TestApp.Field<Button>(f, "addButton").PerformClick();
                }
                var receipt = TestApp.Field<CheckBox>(f, "receiptCheckBox");
                // The receipt box is only checked when it is enabled. In the tests below that
                // happens for the charge payment, which then opens a receipt report.
                receipt.Checked = receipt.Enabled;
                TestApp.Field<Button>(f, "okButton").PerformClick();
            });
            Ribbon.Click(form, Bar(form).CheckoutOrderButton);
            // A completed checkout closes the order window.
            Assert.True(form.IsDisposed);
        }

        [Fact]
        public void CheckoutTakesSplitAndPartPaymentsChargesTheRestAndRefundsACredit()
        {
            TestApp.BehindGate();
            int invoiceId = Document(OrderDocumentType.Invoice, OrderStatus.PartialCheckout);
            int creditId = Document(OrderDocumentType.Credit, OrderStatus.RefundDue);
            using (var dc = TestApp.Db())
            {
                dc.CreditCards.InsertOnSubmit(new CreditCard { SiteId = Properties.Settings.Default.CurrentSiteId, Name = "Visa" });
                // The seeded credit starts at +105.00, so its total is flipped to -105.00, the
                // amount a refund of -105 cash settles.
                dc.OrderHeaders.Single(p => p.Id == creditId).Total = -105m;
                dc.SubmitChanges();
            }
            Ui.Run(() =>
            {
                // 20 in cash plus 20 on Visa pays 40, leaving 65 of the 105 due.
                Checkout(invoiceId, Tuple.Create("Cash", (string)null, 20m), Tuple.Create("CreditCard", "Visa", 20m));
                var invoice = Open(invoiceId);
                Assert.Equal(new[] { 40m, 65m }, new[] { Shown(invoice, "textBox1"), Shown(invoice, "textBox2") });
                var history = TestApp.Field<CheckoutHistoryUserControl>(invoice.DataItemControl, "checkoutHistoryUserControl1");
                // Two payment rows and a total label of "Total: 40.00" are expected, and the
                // payments tab page is present.
                Assert.Equal(new object[] { 2, "Total: 40.00", true }, new object[] { TestApp.Field<ListView>(history, "listView").Items.Count,
                    TestApp.Field<Label>(history, "totalLabel").Text, TestApp.Field<TabControl>(invoice.DataItemControl, "orderTabControl").TabPages.Contains(TestApp.Field<TabPage>(invoice.DataItemControl, "paymentsTabPage")) });
                invoice.Close();
                // Charging the remaining 65 to the customer's account is expected to open a
                // receipt report, numbered REC0001, for 65.
                Checkout(invoiceId, Tuple.Create("Charge", (string)null, 65m));
                var receipt = Application.OpenForms.OfType<ReportForm>().Single();
                Assert.Equal(new object[] { "REC0001", 65.0 }, new[] { receipt.Report.Data.Rows[0]["ReceiptNumber"], Convert.ToDouble(receipt.Report.Data.Rows[0]["Amount"]) });
                receipt.Close();
                invoice = Open(invoiceId);
                // After the charge, 65 shows as owed on account and checkout is disabled because
                // nothing is left due.
                Assert.Equal(65m, Shown(invoice, "arTextBox"));
                Assert.False(Bar(invoice).CheckoutOrderButton.Enabled);
                invoice.Close();
                // The credit's refund is entered as a negative cash amount equal to its -105
                // total.
                Checkout(creditId, Tuple.Create("Cash", (string)null, -105m));
            });
            using (var dc = TestApp.Db())
            {
                var invoice = dc.OrderHeaders.Single(p => p.Id == invoiceId);
                Assert.Equal(OrderStatus.ChargedToAccount, invoice.Status);
                // Each payment becomes "type amount card", trimmed when there is no card, and the
                // list is sorted so the order of storage does not matter.
                Assert.Equal(new[] { "Cash 20", "Charge 65", "CreditCard 20 Visa" }, invoice.OrderCheckoutDetails.Select(p => string.Join(" ",
                    dc.GetTable<PaymentType>().Single(t => t.Id == p.PaymentTypeId).Name, p.Amount.ToString("0"), p.CreditCard == null ? null : p.CreditCard.Name).Trim()).OrderBy(p => p));
                // The charge creates one account transaction whose open balance equals its amount.
                // Its single detail ties it back to the invoice.
                var charge = invoice.TransactionArHeaders.Single();
                Assert.Equal(new object[] { 65m, 65m, TransactionTypeWrapper.GetId(TransactionTypeKind.Charge), invoice.OrderDetailCustomer.CustomerId, "REC0001" },
                    new object[] { charge.Amount, charge.CurrentBalance, charge.TransactionTypeId, charge.CustomerId, charge.ReceiptNumber });
                Assert.Equal(invoiceId, charge.TransactionArDetails.Single().OrderHeaderId);
                var credit = dc.OrderHeaders.Single(p => p.Id == creditId);
                Assert.Equal(OrderStatus.Closed, credit.Status);
                Assert.Equal(-105m, credit.OrderCheckoutDetails.Single().Amount);
            }
        }

        [Fact]
        public void CheckoutGivesChangeForCashAndRefusesOverpaymentsAndChargesOverTheLimit()
        {
            TestApp.BehindGate();
            int invoiceId = Document(OrderDocumentType.Invoice, OrderStatus.PartialCheckout);
            using (var dc = TestApp.Db())
            {
                // MaxBalance 50 caps charging for the only customer in the database.
                dc.Customers.Single().MaxBalance = 50m;
                dc.CreditCards.InsertOnSubmit(new CreditCard { SiteId = Properties.Settings.Default.CurrentSiteId, Name = "Visa" });
                dc.SubmitChanges();
            }
            // Visa 200 is refused as more than the 105.00 due, and a 60 charge is refused because
            // 0 + 60 passes the 50 limit. Cash 200 is taken, with 200 - 105 = 95 change, so one
            // payment of 105 is stored.
            Ui.Run(() => Checkout(invoiceId, Tuple.Create("CreditCard", "Visa", 200m), Tuple.Create("Charge", (string)null, 60m), Tuple.Create("Cash", (string)null, 200m)));
            Assert.Equal(new[] { "The amount is more than the 105.00 due.", "Charging 60.00 takes the account balance of 0.00 over its limit of 50.00.", "Change: 95.00" },
                Dialogs.Messages);
            using (var dc = TestApp.Db())
            {
                var invoice = dc.OrderHeaders.Single(p => p.Id == invoiceId);
                Assert.Equal(OrderStatus.FullCheckout, invoice.Status);
                Assert.Equal(105m, invoice.OrderCheckoutDetails.Single().Amount);
            }
        }

        [Fact]
        public void CreditingAnInvoiceNegatesItReversesItsPaymentsAndChargeAndIsRefusedTwice()
        {
            TestApp.BehindGate();
            // The invoice is seeded with 40 paid in cash. The block below adds the other 65 as a
            // charge payment plus a matching account charge linked to the invoice.
            int invoiceId = Document(OrderDocumentType.Invoice, OrderStatus.ChargedToAccount, 40m), chargeId, creditId = 0;
            int cash = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash), charged = PaymentTypeWrapper.GetId(PaymentTypeKind.Charge);
            using (var dc = TestApp.Db())
            {
                var invoice = dc.OrderHeaders.Single(p => p.Id == invoiceId);
                int customerId = invoice.OrderDetailCustomer.CustomerId, chargeType = TransactionTypeWrapper.GetId(TransactionTypeKind.Charge);
                invoice.OrderCheckoutDetails.Add(new OrderCheckoutDetail { Amount = 65m, CheckoutDate = DateTime.Now, PaymentTypeId = charged, CustomerId = customerId });
                var charge = new TransactionArHeader { Amount = 65m, CurrentBalance = 65m, PaymentTypeId = charged, SiteId = invoice.SiteId, CustomerId = customerId,
                    TransactionDate = DateTime.Now, TransactionTypeId = chargeType, Reference = "INV-1" };
                charge.TransactionArDetails.Add(new TransactionArDetail { Amount = 65m, OrderHeaderId = invoiceId, TransactionDate = DateTime.Now, TransactionTypeId = chargeType });
                invoice.TransactionArHeaders.Add(charge);
                dc.SubmitChanges();
                chargeId = charge.Id;
            }
            Ui.Run(() =>
            {
                var invoice = Open(invoiceId);
                Dialogs.Answer(DialogResult.Yes);
                // Crediting keeps the invoice window open and opens the credit document in a
                // second OrderForm.
                Ribbon.Click(invoice, Bar(invoice).CreditOrderButton);
                var credit = Application.OpenForms.OfType<OrderForm>().Single(p => p != invoice);
                creditId = credit.Id;
                // The credit shows the invoice's values negated (-105 total, -5 tax) and is
                // already Closed.
                Assert.Equal(new object[] { -105m, -5m, "Closed" }, new object[] { Shown(credit, "totalOrderTextBox"), Shown(credit, "tax1TextBox"),
                    TestApp.Field<TextBox>(credit.DataItemControl, "statusDescriptionTextBox").Text });
                credit.Close();
                invoice.Close();

                // Selecting the now credited invoice in the list and crediting again is refused
                // with the CannotCreditTwice message, and no document window opens.
                var main = OrdersList(invoiceId);
                Dialogs.Answer(DialogResult.Yes);
                Ribbon.Click(main, Bar(main).CreditOrderButton);
                Assert.Equal(string.Format(Properties.Resources.CannotCreditTwice, "Invoice"), Dialogs.Messages.Last());
                Assert.Empty(Application.OpenForms.OfType<OrderForm>());
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                Assert.Equal(OrderStatus.Credited, dc.OrderHeaders.Single(p => p.Id == invoiceId).Status);
                var credit = dc.OrderHeaders.Single(p => p.DocumentTypeId == (int)OrderDocumentType.Credit);
                Assert.Equal(new object[] { creditId, OrderStatus.Closed, invoiceId, -100m, -5m, -105m, "CR0001" },
                    new object[] { credit.Id, credit.Status, credit.DocumentLinkId, credit.SubTotal, credit.Tax1, credit.Total, credit.DocumentNumber });
                var line = dc.GetTable<OrderDetailOtherItem>().Single(p => p.OrderHeaderId == creditId);
                // The credit's line is the original with its units and total negated: 1 × 100
                // becomes -1 and -100.
                Assert.Equal(new[] { -1.0, -100.0 }, new[] { line.Units, (double)line.LineTotal });
                // Each original payment is reversed by a Credit-type payment that keeps its
                // OriginalPaymentTypeId: -40 for the cash and -65 for the charge.
                Assert.Equal(new[] { "-40 " + cash, "-65 " + charged }, credit.OrderCheckoutDetails
                    .Where(p => p.PaymentTypeId == PaymentTypeWrapper.GetId(PaymentTypeKind.Credit)).Select(p => p.Amount.ToString("0") + " " + p.OriginalPaymentTypeId).OrderBy(p => p));
                var reversal = credit.TransactionArHeaders.Single();
                // The reversing account transaction is -65 with a zero balance. Its detail points
                // to the original charge and to the credit document.
                Assert.Equal(new object[] { -65m, 0m, TransactionTypeWrapper.GetId(TransactionTypeKind.Credit), -65m, chargeId, creditId },
                    new object[] { reversal.Amount, reversal.CurrentBalance, reversal.TransactionTypeId, reversal.TransactionArDetails.Single().Amount,
                        reversal.TransactionArDetails.Single().RelatedTransactionArHeaderId, reversal.TransactionArDetails.Single().OrderHeaderId });
                // The original charge's open balance drops from 65 to 0.
                Assert.Equal(0m, dc.GetTable<TransactionArHeader>().Single(p => p.Id == chargeId).CurrentBalance);
            }
        }

        static void Void(string reason)
        {
            // Registers a handler that fills in the reason and presses OK whenever a
            // VoidReasonForm is shown. It must be called before the click that asks for a reason.
            Dialogs.Handle<VoidReasonForm>(f =>
            {
                f.Reason = reason;
                TestApp.Field<Button>(f, "okButton").PerformClick();
            });
        }

        [Fact]
        public void VoidingAsksAReasonAndVoidsOnlyOpenOrders()
        {
            TestApp.BehindGate();
            int windowId = Document(OrderDocumentType.Order, OrderStatus.Open);
            int listId = Document(OrderDocumentType.Order, OrderStatus.Open);
            int invoicedId = Document(OrderDocumentType.Order, OrderStatus.Invoiced);
            Ui.Run(() =>
            {
                var order = Open(windowId);
                Void("Customer left");
                Ribbon.Click(order, Bar(order).VoidOrderButton);
                // After voiding, the status reads Void, the void button is disabled and the
                // document becomes read-only.
                Assert.Equal(new object[] { "Void", false, true }, new object[] { TestApp.Field<TextBox>(order.DataItemControl, "statusDescriptionTextBox").Text,
                    Bar(order).VoidOrderButton.Enabled, order.DataItemControl.ReadOnly });
                order.Close();

                var main = OrdersList(listId, invoicedId);
                // With an open order and an invoiced one selected, OK is given for a message box.
                // Dialogs.Shown then records the window's reason form, that message box and the
                // list's reason form, in that order.
                Dialogs.Answer(DialogResult.OK);
                Void("Duplicate entry");
                Ribbon.Click(main, Bar(main).VoidOrderButton);
                Assert.Equal(new[] { "VoidReasonForm", "MessageBoxForm", "VoidReasonForm" }, Dialogs.Shown.Select(p => p.Split(':')[0]));
                main.Close();
            });
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "Void Customer left", "Void Duplicate entry", "Invoiced " }, new[] { windowId, listId, invoicedId }
                    .Select(id => dc.OrderHeaders.Single(p => p.Id == id)).Select(p => p.Status + " " + p.VoidReason));
        }

        [Fact]
        public void DuplicatingCopiesTheDocumentIntoANewLinkedOne()
        {
            TestApp.BehindGate();
            int orderId = Document(OrderDocumentType.Order, OrderStatus.Open);
            int invoiceId = Document(OrderDocumentType.Invoice, OrderStatus.PartialCheckout);
            int copyId = 0;
            Ui.Run(() =>
            {
                var main = OrdersList(orderId, invoiceId);
                // With two documents selected, the duplicate is expected to open as a single
                // unsaved window, with Id 0, copying the order.
                Ribbon.Click(main, Bar(main).DuplicateOrderButton);
                var copy = Application.OpenForms.OfType<OrderForm>().Single();
                Assert.Equal(new object[] { 0, 105m, "Order - Ann Lee" }, new object[] { copy.Id, Shown(copy, "totalOrderTextBox"), copy.Text });
                // Saving gives the copy its Id and adds it to the main window's list cache.
                Ribbon.Click(copy, Bar(copy).SaveQuickAccessButton);
                copyId = copy.Id;
                Assert.Contains(TestApp.Field<OrderListUserControl>(main, "orderListUserControl1").Cache, p => p.Id == copyId);

                // Duplicating from the copy's own window opens another unsaved window. It is
                // closed without saving, so it is never stored.
                Ribbon.Click(copy, Bar(copy).DuplicateOrderButton);
                Assert.Equal(2, Application.OpenForms.OfType<OrderForm>().Count());
                foreach (var f in Application.OpenForms.OfType<OrderForm>().ToList())
                    f.Close();
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                var source = dc.OrderHeaders.Single(p => p.Id == orderId);
                var copy = dc.OrderHeaders.Single(p => p.Id == copyId);
                // The saved copy links to the order and shares its interaction, customer, totals
                // and notes, and it gets the generated number ORD0001.
                Assert.Equal(new object[] { OrderDocumentType.Order, OrderStatus.Open, orderId, source.InteractionId, source.OrderDetailCustomer.CustomerId, 105m, 5m, "Tow in", "ORD0001" },
                    new object[] { copy.DocumentType, copy.Status, copy.DocumentLinkId, copy.InteractionId, copy.OrderDetailCustomer.CustomerId, copy.Total, copy.Tax1, copy.Notes, copy.DocumentNumber });
                Assert.Equal(100m, dc.GetTable<OrderDetailOtherItem>().Single(p => p.OrderHeaderId == copyId).LineTotal);
                // Three headers are stored: the order, the invoice and the saved copy.
                Assert.Equal(3, dc.OrderHeaders.Count());
            }
        }

        static CommandBarButton Copy(Form form, string button)
        {
            // Reads a ribbon button that the wrapper keeps in a named field rather than exposing
            // as a property.
            return TestApp.Field<CommandBarButton>(Bar(form), button);
        }

        /// <summary>An item of the Orders list's context menu, as it is when the menu opens.</summary>
        static ToolStripMenuItem Menu(MainForm main, string item)
        {
            var list = TestApp.Field<OrderListUserControl>(main, "orderListUserControl1");
            // The protected OnOpening is invoked by reflection so the menu's opening handler sets
            // each item's enabled state without the menu being shown.
            typeof(ToolStripDropDown).GetMethod("OnOpening", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic)
                .Invoke(TestApp.Field<ContextMenuStrip>(list, "contextMenuStrip1"), new object[] { new System.ComponentModel.CancelEventArgs() });
            return TestApp.Field<ToolStripMenuItem>(list, item);
        }

        /// <summary>The report window the click opened (closed here) and its report.</summary>
        static ReportBase Report(Form form, CommandBarButton button)
        {
            return Report(() => Ribbon.Click(form, button));
        }

        static ReportBase Report(Action click)
        {
            click();
            // Exactly one report window is expected to be open. It is closed here, and only its
            // report is returned.
            var shown = Application.OpenForms.OfType<ReportForm>().Single();
            shown.Close();
            return shown.Report;
        }

        /// <summary>Texts of the copies of the report printed since start that name the document.</summary>
        static string[] Printed(string report, DateTime start, string number)
        {
            // Copies are read from the temp CrystalDecisions/Printed folder, taking files named
            // after the report plus "-" that were written at or after start and whose text
            // contains the document number.
            return Directory.GetFiles(Path.Combine(Path.GetTempPath(), "CrystalDecisions", "Printed"), report + "-*")
                .Where(p => File.GetLastWriteTime(p) >= start).Select(File.ReadAllText).Where(p => p.Contains(number)).ToArray();
        }

        [Fact]
        public void CustomerCopyShowsTheAmountDueInTheSiteStyleAndPrintsFromTheList()
        {
            TestApp.BehindGate();
            // 40 paid against 105 gives the AmountDue of 65 checked below.
            int invoiceId = Document(OrderDocumentType.Invoice, OrderStatus.PartialCheckout, 40m);
            // Start is set one second back, so printed files stamped from that point on are
            // counted.
            var start = DateTime.Now.AddSeconds(-1);
            Ui.Run(() =>
            {
                var invoice = Open(invoiceId);
                var r = Report(invoice, Copy(invoice, "_printPreviewOrdersCustomerButton"));
                invoice.Close();
                var head = r.Data.Rows.Cast<System.Data.DataRow>().Single();
                // With the default site setting, the customer copy uses style 1.
                Assert.IsType<DocumentCustomerStyle1>(r);
                Assert.Equal(new object[] { "Invoice-1", 105.0, 65.0, "Towing" }, new object[] { head["DocumentNumber"], Convert.ToDouble(head["Total"]),
                    Convert.ToDouble(head["AmountDue"]), ((DocumentCustomerStyle1)r).OtherDetailDataTable.Rows[0]["Description"] });
                Assert.Equal(new[] { "Invoice Invoice-1", "Invoice-1", "ann@example.com", "Dear Ann, please find your Invoice Invoice-1." },
                    new[] { r.EmailSubject, r.Filename, r.RecipientEmailAddress, r.EmailBody });

                // Changing the site's CustomerInvoiceReport switches the customer copy printed
                // from the list menu to style 3. That print is what Printed finds afterwards.
                Program.CurrentSite.Setting.CustomerInvoiceReport = "DocumentCustomerStyle3";
                var main = OrdersList(invoiceId);
                Assert.IsType<DocumentCustomerStyle3>(Report(Menu(main, "printCustomerCopyToolStripMenuItem").PerformClick));
                main.Close();
            });
            Assert.Single(Printed("DocumentCustomerStyle3Report", start, "Invoice-1"));
        }

        [Fact]
        public void TechnicianCopyIsMadeForOrdersOnly()
        {
            TestApp.BehindGate();
            int orderId = Document(OrderDocumentType.Order, OrderStatus.Open);
            int invoiceId = Document(OrderDocumentType.Invoice, OrderStatus.PartialCheckout);
            var start = DateTime.Now.AddSeconds(-1);
            Ui.Run(() =>
            {
                var order = Open(orderId);
                var r = (DocumentTechnicianStyle1)Report(order, Bar(order).PrintPreviewOrdersTechnicianButton);
                order.Close();
                Assert.Equal(new object[] { "Order-1", "Towing" }, new[] { r.Data.Rows[0]["DocumentNumber"], r.OtherDetailDataTable.Rows[0]["Description"] });

                var main = OrdersList(orderId, invoiceId);
                // With an invoice among the selected documents, the menu's technician copy item is
                // disabled.
                Assert.False(Menu(main, "printTechnicianCopyToolStripMenuItem").Enabled);
                Report(main, Bar(main).PrintToPrinterOrdersTechnicianButton);
                // The ribbon print still runs with both selected but gives one message naming the
                // invoice's type.
                Assert.Equal("You cannot print a Repair Order for this type of document (Invoice).", Dialogs.Messages.Single());
                main.Close();
            });
            // One technician copy naming Order-1 is expected among the printed files.
            Assert.Single(Printed("DocumentTechnicianStyle1Report", start, "Order-1"));
        }
    }
}
