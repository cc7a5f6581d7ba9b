using System;
using System.Collections;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Jobs 17-27: browsing documents, starting one, its header, attention items, lines, totals, allocation, attachments and history.</summary>
    public class OrderEntryTests
    {
        /// <summary>Runs add on a context of the current site and saves; gives what add returns.</summary>
        static T Seed<T>(Func<DataContext, Site, T> add)
        {
            using (var dc = TestApp.Db())
            {
                var result = add(dc, dc.Sites.Single(p => p.Id == Settings.Default.CurrentSiteId));
                dc.SubmitChanges();
                return result;
            }
        }

        static Customer NewCustomer(Site site, string lastName = "Lee")
        {
            return new Customer { SiteId = site.Id, FirstName = "Ann", LastName = lastName, CustomerTypeId = (int)CustomerType.Person,
                TaxProfile = site.Setting.TaxProfile, LabourAmount = 80m };
        }

        static OrderHeader NewDocument(Site site, Customer customer, OrderDocumentType type, OrderStatus status, string number)
        {
            return new OrderHeader { Site = site, Interaction = new Interaction { Site = site }, OrderDetailCustomer = new OrderDetailCustomer { Customer = customer },
                CustomerName = customer.FullName, DocumentType = type, Status = status, DocumentDate = DateTime.Now.AddDays(-1), DocumentNumber = number };
        }

        static OrderForm Open(int id)
        {
            var form = new OrderForm { Id = id };
            form.Show();
            Application.DoEvents();
            return form;
        }

        static OrderUserControl Order(Form form)
        {
            return (OrderUserControl)((OrderForm)form).DataItemControl;
        }

        static T Part<T>(Form form, string name)
        {
            return TestApp.Field<T>(Order(form), name);
        }

        static RibbonBarWrapper Bar(Form form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        static void Click(Form form, XtremeCommandBars.CommandBarControl control)
        {
            Ribbon.Click(form, control);
            Application.DoEvents();
        }

        /// <summary>The amount a text box of the order window shows.</summary>
        static decimal Shown(Form form, string textBox)
        {
            return decimal.Parse(Part<TextBox>(form, textBox).Text);
        }

        static void Call(object owner, string method, params object[] args)
        {
            owner.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(owner, args);
            Application.DoEvents();
        }

        /// <summary>Types text into a cell of the grid as a user does (the new row when row is -1) and leaves the cell.</summary>
        static void Type(DataGridView grid, string column, int row, string text)
        {
            grid.Focus();
            grid.CurrentCell = grid[grid.Columns[column].Index, row < 0 ? grid.NewRowIndex : row];
            Assert.True(grid.BeginEdit(true));
            grid.EditingControl.Text = text;
            grid.NotifyCurrentCellDirty(true);
            Assert.True(grid.EndEdit());
            Application.DoEvents();
        }

        [Fact]
        public void OrdersTabFiltersByStatusAndTypeAndKeepsTheChoice()
        {
            TestApp.BehindGate();
            Settings.Default.ViewFilter = ViewOrderStatus.All;
            var ids = Seed((dc, site) =>
            {
                var c = NewCustomer(site);
                var docs = new[]
                {
                    NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Open, "O-1"), NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Invoiced, "O-2"),
                    NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Void, "O-3"), NewDocument(site, c, OrderDocumentType.Estimate, OrderStatus.EstimateSent, "E-1"),
                    NewDocument(site, c, OrderDocumentType.Estimate, OrderStatus.EstimateConverted, "E-2"), NewDocument(site, c, OrderDocumentType.Estimate, OrderStatus.EstimateCancelled, "E-3"),
                    NewDocument(site, c, OrderDocumentType.Invoice, OrderStatus.PartialCheckout, "I-1"),
                };
                dc.OrderHeaders.InsertAllOnSubmit(docs);
                return docs;
            });
            Ui.Run(() =>
            {
                var form = new MainForm { Size = new System.Drawing.Size(1100, 700) };
                form.Show();
                Application.DoEvents();
                var bar = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                var list = TestApp.Field<OrderListUserControl>(form, "orderListUserControl1");
                Func<string[]> shown = () =>
                {
                    var end = DateTime.Now.AddSeconds(30);
                    while (list.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
                    return ((IList)list.GetType().GetProperty("Cache").GetValue(list, null)).Cast<OrderHeader>().Select(p => p.DocumentNumber).OrderBy(p => p).ToArray();
                };
                Ribbon.Click(form, bar.OrdersTab.Caption);
                Application.DoEvents();
                Assert.Equal(ids.Select(p => p.DocumentNumber).OrderBy(p => p), shown());
                var filters = new[]
                {
                    Tuple.Create(bar.DisplayOrdersShowWipButton, "O-1"), Tuple.Create(bar.DisplayOrdersShowInvoicedButton, "O-2"), Tuple.Create(bar.DisplayOrdersShowVoidedButton, "O-3"),
                    Tuple.Create(bar.DisplayEstimatesShowOpenButton, "E-1"), Tuple.Create(bar.DisplayEstimatesShowConvertedButton, "E-2"), Tuple.Create(bar.DisplayEstimatesShowCancelledButton, "E-3"),
                };
                foreach (var filter in filters)
                {
                    Click(form, filter.Item1);
                    Assert.Equal(new[] { filter.Item2 }, shown());
                    Assert.True(filter.Item1.Checked);
                    Assert.Equal(1, filters.Count(p => p.Item1.Checked));
                }
                Assert.Equal(ViewOrderStatus.Cancelled, Settings.Default.ViewFilter);

                Click(form, bar.DisplayOrdersShowAllButton);
                Call(list, "invoicesToolStripMenuItem_Click", list, EventArgs.Empty);
                Assert.Equal(new[] { "I-1" }, shown());
                Call(list, "estimatesToolStripMenuItem_Click", list, EventArgs.Empty);
                Assert.Equal(new[] { "E-1", "E-2", "E-3" }, shown());
                form.Close();

                // The next start shows the saved filter.
                Settings.Default.ViewFilter = ViewOrderStatus.Void;
                form = new MainForm();
                form.Show();
                Application.DoEvents();
                Assert.True(TestApp.Field<RibbonBarWrapper>(form, "ribbonBar").DisplayOrdersShowVoidedButton.Checked);
                Assert.Equal(ViewOrderStatus.Void, TestApp.Field<OrderListUserControl>(form, "orderListUserControl1").StatusFilter);
                form.Close();
            });
        }

        [Fact]
        public void NewOrdersAndEstimatesStartFromTheOrdersTabAndFromAServiceItem()
        {
            TestApp.BehindGate();
            var itemId = Seed((dc, site) =>
            {
                var item = new ServiceItem { SiteId = site.Id, Make = "Saab", PlateNumber = "ABC123", Counter = 1234, Customer = NewCustomer(site) };
                dc.ServiceItems.InsertOnSubmit(item);
                return item;
            }).Id;
            Ui.Run(() =>
            {
                var main = new MainForm { Size = new System.Drawing.Size(1100, 700) };
                main.Show();
                Application.DoEvents();
                var bar = TestApp.Field<RibbonBarWrapper>(main, "ribbonBar");
                Ribbon.Click(main, bar.OrdersTab.Caption);
                Click(main, bar.NewOrderButton);
                Click(main, bar.NewEstimateButton);
                var forms = Application.OpenForms.OfType<OrderForm>().ToList();
                Assert.Equal(new[] { OrderDocumentType.Order, OrderDocumentType.Estimate }, forms.Select(f => Order(f).OrderHeader.DocumentType).ToArray());
                Assert.Equal(new[] { OrderStatus.Open, OrderStatus.EstimateSent }, forms.Select(f => Order(f).OrderHeader.Status).ToArray());
                Assert.Equal(new[] { "Order - New Order", "Estimate - New Estimate" }, forms.Select(f => f.Text).ToArray());
                Assert.All(forms, f => Assert.NotNull(Order(f).OrderHeader.Interaction));
                forms.ForEach(f => f.Close());

                var serviceItems = TestApp.Field<ServiceItemListUserControl>(main, "serviceItemListUserControl1");
                Ribbon.Click(main, bar.ServiceItemTab.Caption);
                var end = DateTime.Now.AddSeconds(30);
                while (serviceItems.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
                TestApp.Field<ListView>(serviceItems, "listView").Items[0].Selected = true;
                Call(serviceItems, "orderToolStripMenuItem_Click", serviceItems, EventArgs.Empty);
                var order = Order(Application.OpenForms.OfType<OrderForm>().Single());
                Assert.Equal(new object[] { itemId, "Ann Lee", "ABC123", 1234 }, new object[] { order.OrderHeader.OrderDetailServiceItem.ServiceItemId,
                    order.OrderHeader.CustomerName, order.OrderHeader.ServiceItemPlate, order.OrderHeader.OrderDetailServiceItem.Counter });
                Assert.True(order.Save());
                order.ParentForm.Close();
                main.Close();
            });
            using (var dc = TestApp.Db())
                Assert.Equal("ORD0001", dc.OrderHeaders.Single(p => p.OrderDetailServiceItem.ServiceItemId == itemId).DocumentNumber);
        }
    }
}
