/*
 * Tests order lines by typing into the stock-item grid of an order window and checking the line's
 * price, cost, total and tax, both before and after saving. Seed sets the shared siteId to the
 * highest site Id before running the given builder, so it must run before StockItem or Order read
 * that field. Each builder submits its own rows and returns the new Id. The grid steps call
 * protected key and selection handlers by reflection.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Order lines (job 22); checkout (job 30) is in Orders/OrderLifecycleTests.</summary>
    public class RecordsTests
    {
        static int siteId;

        static int Seed(Func<DataContext, int> add)
        {
            using (var dc = TestApp.Db())
            {
                // The highest site Id is taken, and every later Seed call resets siteId to the
                // same value.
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
            // PriceLevel2 makes this customer's lines use the item's SellingPrice2, which is 10,
            // instead of SellingPrice1, which is 12.5.
            var customer = new Customer { SiteId = siteId, FirstName = "Ann", LastName = "Lee", AllowCharge = true, PriceLevel2 = true,
                CustomerTypeId = (int)CustomerType.Person, TaxProfile = site.Setting.TaxProfile };
            var order = new OrderHeader { Site = site, OrderDetailCustomer = new OrderDetailCustomer { Customer = customer },
                DocumentType = type, Status = status, Total = total, DocumentDate = DateTime.Now, DocumentNumber = "D1" };
            dc.OrderHeaders.InsertOnSubmit(order);
            dc.SubmitChanges();
            return order.Id;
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
                // Insert is sent through the protected OnKeyDown so the grid starts a new line and
                // opens the stock-item editor.
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(grid, new object[] { new KeyEventArgs(Keys.Insert) });
                var editor = (StockItemEditingControl)grid.EditingControl;
                editor.SelectedIndex = 0;
                // The protected OnSelectionChangeCommitted is called so the choice of the first
                // item is committed as a user pick would be, which fills the line from that item.
                typeof(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(editor, new object[] { EventArgs.Empty });
                grid.EndEdit();
                var line = lines.TypedList.Single();
                // Price level 2 of the customer; parts are taxed.
                Assert.Equal(new object[] { "Oil filter", 10m, 5m, 10m, true }, new object[] { line.Description, line.Price, line.Cost, line.LineTotal, line.Tax1 });
                // The header's stock total is expected to follow the single 10.00 line before
                // anything is saved.
                Assert.Equal(10m, order.OrderHeader.TotalStock);
                Assert.True(lines.TotalTax1 > 0);
                // Save is expected to succeed and store the line. A fresh context then checks its
                // stored total.
                Assert.True(order.Save());
                using (var dc = TestApp.Db())
                    Assert.Equal(10m, dc.GetTable<OrderDetailStockItem>().Single(p => p.OrderHeaderId == orderId).LineTotal);
                form.Close();
            });
        }
    }
}
