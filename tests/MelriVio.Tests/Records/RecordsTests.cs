using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Record windows, order lines and checkout (jobs 22, 30, 49, 51).</summary>
    public class RecordsTests
    {
        static int siteId;

        static int Seed(Func<DataContext, int> add)
        {
            using (var dc = TestApp.Db())
            {
                siteId = dc.Sites.Max(p => p.Id);
                return add(dc);
            }
        }

        static int StockItem(DataContext dc)
        {
            var site = dc.Sites.Single(p => p.Id == siteId);
            var item = new StockItem { SiteId = siteId, Name = "Oil filter", SupplierCodeNumber = "OF1", InternalCodeNumber = "OF1",
                OurCost = 5m, SellingPrice1 = 12.5m, SellingPrice2 = 10m, SalesCategory = site.Setting.PartSalesCategory, StockCategory = site.StockCategories.First() };
            dc.StockItems.InsertOnSubmit(item);
            dc.SubmitChanges();
            return item.Id;
        }

        static int Order(DataContext dc, OrderDocumentType type, OrderStatus status, decimal total)
        {
            var site = dc.Sites.Single(p => p.Id == siteId);
            var customer = new Customer { SiteId = siteId, FirstName = "Ann", LastName = "Lee", AllowCharge = true, PriceLevel2 = true,
                CustomerTypeId = (int)CustomerType.Person, TaxProfile = site.Setting.TaxProfile };
            var order = new OrderHeader { Site = site, OrderDetailCustomer = new OrderDetailCustomer { Customer = customer },
                DocumentType = type, Status = status, Total = total, DocumentDate = DateTime.Now, DocumentNumber = "D1" };
            dc.OrderHeaders.InsertOnSubmit(order);
            dc.SubmitChanges();
            return order.Id;
        }

        [Fact]
        public void SupplierWindowCreatesAStockItemWithItsFee()
        {
            TestApp.BehindGate();
            Seed(dc => { dc.GetTable<AdditionalFee>().InsertOnSubmit(new AdditionalFee { SiteId = siteId, Name = "Tire levy" }); dc.SubmitChanges(); return 0; });
            Ui.Run(() =>
            {
                var supplierForm = new SupplierForm();
                supplierForm.Add();
                supplierForm.Show();
                Application.DoEvents();
                var supplier = TestApp.Field<SupplierUserControl>(supplierForm, "dataItemUserControl");
                Assert.False(supplier.Save());
                Assert.Contains(Resources.NameCannotBeEmpty, Dialogs.Messages);
                supplier.Supplier.Name = "Acme";
                Ribbon.Click(supplierForm, TestApp.Field<RibbonBarWrapper>(supplierForm, "ribbonBar").SaveQuickAccessButton);
                Ribbon.Click(supplierForm, TestApp.Field<RibbonBarWrapper>(supplierForm, "ribbonBar").NewStockItemButton);

                var form = Application.OpenForms.OfType<StockItemForm>().Single();
                var stock = TestApp.Field<StockItemUserControl>(form, "dataItemUserControl");
                Assert.Equal("Acme", stock.StockItem.Supplier.Name);
                stock.StockItem.Name = stock.StockItem.SupplierCodeNumber = stock.StockItem.InternalCodeNumber = "Filter";
                Assert.True(stock.Save());
                var fees = TestApp.Field<CheckedListBox>(TestApp.Field<StockItemAdditionalFeesUserControl>(stock, "stockItemAdditionalFeesUserControl1"), "feesCheckedListBox");
                fees.SetItemChecked(0, true);
                Assert.True(stock.Save());
                using (var dc = TestApp.Db())
                    Assert.Equal("Tire levy", dc.GetTable<StockItemAdditionalFee>().Single(p => p.StockItemId == stock.Id).AdditionalFee.Name);
                Assert.False(new SupplierUserControl { Id = supplier.Id }.Delete());
                form.Close();
                supplierForm.Close();
            });
        }

        [Fact]
        public void StockLineIsPricedFromTheItemAndTotalled()
        {
            TestApp.BehindGate();
            Seed(StockItem);
            int orderId = Seed(dc => Order(dc, OrderDocumentType.Order, OrderStatus.Open, 0));
            Ui.Run(() =>
            {
                var form = new OrderForm { Id = orderId };
                form.Show();
                Application.DoEvents();
                var order = (OrderUserControl)form.DataItemControl;
                var lines = TestApp.Field<OrderDetailStockItemUserControl>(order, "orderDetailStockItemUserControl1");
                var grid = TestApp.Field<DataGridView>(lines, "dataGridView");
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(grid, new object[] { new KeyEventArgs(Keys.Insert) });
                var editor = (StockItemEditingControl)grid.EditingControl;
                editor.SelectedIndex = 0;
                typeof(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(editor, new object[] { EventArgs.Empty });
                grid.EndEdit();
                var line = lines.TypedList.Single();
                // Price level 2 of the customer; parts are taxed.
                Assert.Equal(new object[] { "Oil filter", 10m, 5m, 10m, true }, new object[] { line.Description, line.Price, line.Cost, line.LineTotal, line.Tax1 });
                Assert.Equal(10m, order.OrderHeader.TotalStock);
                Assert.True(lines.TotalTax1 > 0);
                Assert.True(order.Save());
                using (var dc = TestApp.Db())
                    Assert.Equal(10m, dc.GetTable<OrderDetailStockItem>().Single(p => p.OrderHeaderId == orderId).LineTotal);
                form.Close();
            });
        }

        [Fact]
        public void CheckoutSplitsCashAndAChargeToTheAccount()
        {
            TestApp.BehindGate();
            int invoiceId = Seed(dc => Order(dc, OrderDocumentType.Invoice, OrderStatus.PartialCheckout, 100m));
            Ui.Run(() =>
            {
                Dialogs.Handle<CheckoutForm>(f =>
                {
                    var types = TestApp.Field<ComboBox>(f, "paymentTypeComboBox");
                    Func<string, PaymentType> type = name => ((System.Collections.IEnumerable)types.DataSource).Cast<PaymentType>().Single(p => p.Name == name);
                    types.SelectedItem = type("Cash");
                    TestApp.Field<TextBox>(f, "amountTextBox").Text = "60";
                    TestApp.Field<Button>(f, "addButton").PerformClick();
                    types.SelectedItem = type("Charge");
                    TestApp.Field<Button>(f, "addButton").PerformClick();
                    TestApp.Field<Button>(f, "okButton").PerformClick();
                });
                Assert.Equal(DialogResult.OK, new CheckoutForm { OrderId = invoiceId }.ShowDialog());
            });
            using (var dc = TestApp.Db())
            {
                var invoice = dc.OrderHeaders.Single(p => p.Id == invoiceId);
                Assert.Equal(OrderStatus.ChargedToAccount, invoice.Status);
                Assert.Equal(new[] { 40m, 60m }, invoice.OrderCheckoutDetails.Select(p => p.Amount).OrderBy(p => p));
                Assert.Equal(40m, invoice.TransactionArHeaders.Single().CurrentBalance);
            }
        }
    }
}
