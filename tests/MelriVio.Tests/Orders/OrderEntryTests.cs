/*
 * Drives the order window and the main window's order and service item lists through the user
 * interface and checks both what the controls show and what reaches the database. Each test first
 * calls TestApp.BehindGate, stores its fixtures through Seed, and then runs the forms inside
 * Ui.Run. There it reaches private fields and handlers by reflection and pumps messages with
 * Application.DoEvents after each step, so queued handlers finish before the next assertion. Most
 * tests then reopen a fresh context to check the saved rows. Settings.Default, Dialogs.Messages
 * and Application.OpenForms are shared state: tests snapshot open forms before opening new ones
 * and restore the saved view filter.
 */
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
            // Looks up the site whose Id equals Settings.Default.CurrentSiteId, so Single throws
            // when that site is missing. SubmitChanges runs after add, so everything add inserted
            // is stored before the context is disposed. Callers then read Id from the returned
            // entities.
            using (var dc = TestApp.Db())
            {
                var result = add(dc, dc.Sites.Single(p => p.Id == Settings.Default.CurrentSiteId));
                dc.SubmitChanges();
                return result;
            }
        }

        /// <summary>
        /// Builds an unsaved person customer that shares the site's tax profile. The labour tests
        /// expect 80 as a new labour line's price, which matches the LabourAmount set here.
        /// </summary>
        static Customer NewCustomer(Site site, string lastName = "Lee")
        {
            return new Customer { SiteId = site.Id, FirstName = "Ann", LastName = lastName, CustomerTypeId = (int)CustomerType.Person,
                TaxProfile = site.Setting.TaxProfile, LabourAmount = 80m };
        }

        /// <summary>
        /// Builds an unsaved header with its own new Interaction and a link to the customer. The
        /// date is one day back, so the header check that refuses dates after today does not reject
        /// seeded documents. The caller inserts it.
        /// </summary>
        static OrderHeader NewDocument(Site site, Customer customer, OrderDocumentType type, OrderStatus status, string number)
        {
            return new OrderHeader { Site = site, Interaction = new Interaction { Site = site }, OrderDetailCustomer = new OrderDetailCustomer { Customer = customer },
                CustomerName = customer.FullName, DocumentType = type, Status = status, DocumentDate = DateTime.Now.AddDays(-1), DocumentNumber = number };
        }

        static OrderForm Open(int id)
        {
            // Id is set before Show so the form loads that stored document. DoEvents lets the load
            // handlers finish before the caller looks at the controls.
            var form = new OrderForm { Id = id };
            form.Show();
            Application.DoEvents();
            return form;
        }

        static OrderUserControl Order(Form form)
        {
            // The cast throws InvalidCastException when the form is not an OrderForm or its
            // DataItemControl is not the order control.
            return (OrderUserControl)((OrderForm)form).DataItemControl;
        }

        static T Part<T>(Form form, string name)
        {
            // Reads a private field of the order control, not of the form, by its exact name.
            return TestApp.Field<T>(Order(form), name);
        }

        static RibbonBarWrapper Bar(Form form)
        {
            // The ribbon is a field of the form itself, unlike the parts reached through Part.
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        static void Click(Form form, XtremeCommandBars.CommandBarControl control)
        {
            Ribbon.Click(form, control);
            // Message pumping after the click lets handlers queued by the ribbon run before the
            // caller asserts.
            Application.DoEvents();
        }

        /// <summary>The amount a text box of the order window shows.</summary>
        static decimal Shown(Form form, string textBox)
        {
            // Parses with the current culture and throws FormatException when the box holds text
            // that is not a number, such as an empty box.
            return decimal.Parse(Part<TextBox>(form, textBox).Text);
        }

        static void Call(object owner, string method, params object[] args)
        {
            // Finds public and non-public instance methods by name. A missing name gives null and
            // so a NullReferenceException, an overloaded name throws AmbiguousMatchException, and
            // exceptions thrown by the method arrive wrapped in TargetInvocationException.
            owner.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).Invoke(owner, args);
            Application.DoEvents();
        }

        /// <summary>The index of the column of this name or bound property.</summary>
        static int Column(DataGridView grid, string column)
        {
            // A column matches by its Name or by the property it is bound to. First throws when
            // neither matches, and when two columns match, the one earlier in column order wins.
            return grid.Columns.Cast<DataGridViewColumn>().First(c => c.Name == column || c.DataPropertyName == column).Index;
        }

        /// <summary>Types text into a cell of the grid as a user does (the new row when row is -1) and presses Enter.</summary>
        static void Type(DataGridView grid, string column, int row, string text)
        {
            // Focus comes first so the grid handles the Enter key below as it would from the
            // keyboard.
            grid.Focus();
            // A row of -1 resolves to NewRowIndex, so text typed there makes the grid add a row,
            // as the attention and labour tests rely on.
            grid.CurrentCell = grid[Column(grid, column), row < 0 ? grid.NewRowIndex : row];
            // BeginEdit(true) selects the cell's text, and the assertion fails at once when the
            // cell is read-only or editing is refused.
            Assert.True(grid.BeginEdit(true));
            grid.EditingControl.Text = text;
            // Marking the cell dirty makes the grid treat the text as changed, so ending the edit
            // pushes it into the bound item.
            grid.NotifyCurrentCellDirty(true);
            // Enter ends the edit and moves down, as the keyboard does.
            Assert.True((bool)typeof(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grid, new object[] { Keys.Enter }));
            // Still being in edit mode here would mean the value was refused, for example by
            // validation, and the typed text never reached the item.
            Assert.False(grid.IsCurrentCellInEditMode);
            Application.DoEvents();
        }

        /// <summary>
        /// Enters a cell's edit and leaves it with nothing typed. .NET then ends the edit with CellEndEdit; Mono
        /// keeps the cell in edit on a value it cannot read back, so the edit is cancelled and the event raised.
        /// </summary>
        static void EnterAndLeave(DataGridView grid, string column, int row)
        {
            // Cancelling restores the cell's stored value, so the later end edit commits nothing
            // new.
            grid.CurrentCell = grid[Column(grid, column), row];
            Assert.True(grid.BeginEdit(true));
            Assert.True(grid.CancelEdit() && grid.EndEdit());
            // OnCellEndEdit is raised directly with the current column and the given row, so
            // handlers bound to it run the same way on either runtime.
            Call(grid, "OnCellEndEdit", new DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, row));
        }

        /// <summary>Picks the first item in the item editor of a cell (the new row when row is -1).</summary>
        static void PickFirst(DataGridView grid, string column, int row)
        {
            grid.Focus();
            grid.CurrentCell = grid[Column(grid, column), row < 0 ? grid.NewRowIndex : row];
            // The cell may already be in edit mode, for example when the column opens its editor
            // on entry. Only otherwise is an edit begun.
            Assert.True(grid.IsCurrentCellInEditMode || grid.BeginEdit(true));
            var editor = (ComboBox)grid.EditingControl;
            // Index 0 is the first entry in the editor's list, whatever the column's data source
            // puts first.
            editor.SelectedIndex = 0;
            // Setting SelectedIndex from code does not raise SelectionChangeCommitted, which
            // WinForms raises only on a user pick. It is invoked by reflection so handlers that
            // react to a pick run.
            typeof(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(editor, new object[] { EventArgs.Empty });
            // EndEdit commits the picked value into the bound item before the caller reads the
            // line.
            Assert.True(grid.EndEdit());
            Application.DoEvents();
        }

        [Fact]
        public void OrdersTabFiltersByStatusAndTypeAndKeepsTheChoice()
        {
            TestApp.BehindGate();
            // The filter is set before the main form is built, so the first list shows every
            // seeded document.
            Settings.Default.ViewFilter = ViewOrderStatus.All;
            // Seven documents cover one status each of orders and estimates plus one invoice, so
            // every filter button below should leave exactly one document.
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
                // Waits up to 30 seconds for the list's background load while pumping messages,
                // then reads the private Cache list by reflection and returns its document numbers
                // sorted, so row order does not matter.
                Func<string[]> shown = () =>
                {
                    var end = DateTime.Now.AddSeconds(30);
                    while (list.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
                    return ((IList)list.GetType().GetProperty("Cache").GetValue(list, null)).Cast<OrderHeader>().Select(p => p.DocumentNumber).OrderBy(p => p).ToArray();
                };
                Ribbon.Click(form, bar.OrdersTab.Caption);
                Application.DoEvents();
                // With the All filter set, the tab shows all seven seeded documents.
                Assert.Equal(ids.Select(p => p.DocumentNumber).OrderBy(p => p), shown());
                // Pairs each filter button with the one document number it should leave visible.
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
                    // The filter buttons act as a group: exactly one of the six is checked after
                    // each click.
                    Assert.Equal(1, filters.Count(p => p.Item1.Checked));
                }
                // Reload rereads the persisted settings, so the assertion shows that the last
                // choice, cancelled estimates, was saved and not only held in memory.
                Settings.Default.Reload();
                Assert.Equal(ViewOrderStatus.Cancelled, Settings.Default.ViewFilter);

                // Show-all clears the status filter, and the context menu handlers then narrow by
                // document type: invoices leave only the invoice, and estimates leave all three
                // estimates.
                Click(form, bar.DisplayOrdersShowAllButton);
                Call(list, "invoicesToolStripMenuItem_Click", list, EventArgs.Empty);
                Assert.Equal(new[] { "I-1" }, shown());
                Call(list, "estimatesToolStripMenuItem_Click", list, EventArgs.Empty);
                Assert.Equal(new[] { "E-1", "E-2", "E-3" }, shown());

                // A double-click opens the document; its row shows what the window saves.
                var cache = (IList)list.GetType().GetProperty("Cache").GetValue(list, null);
                // The list view's rows follow the Cache order, so the cache index of E-1 is also
                // its row. A missing number would give -1 and make the indexer throw.
                int row = cache.Cast<OrderHeader>().ToList().FindIndex(p => p.DocumentNumber == "E-1");
                TestApp.Field<ListView>(list, "listView").Items[row].Selected = true;
                Call(list, "listView_DoubleClick", list, EventArgs.Empty);
                // ids[3] is E-1 in seed order, and Single proves the double-click opened exactly
                // one window for it.
                var opened = Application.OpenForms.OfType<OrderForm>().Single(f => f.Id == ids[3].Id);
                Order(opened).OrderHeader.PurchaseOrderNumber = "PO-9";
                Click(opened, Bar(opened).SaveQuickAccessButton);
                // Saving in the opened window updates the same entry of the list's cache, without
                // a reload.
                Assert.Equal("PO-9", ((OrderHeader)cache[row]).PurchaseOrderNumber);
                opened.Close();
                // Voided is chosen last so closing the main form leaves it as the stored filter
                // for the next start.
                Click(form, bar.DisplayOrdersShowVoidedButton);
                form.Close();

                // The next start shows the saved filter.
                form = new MainForm();
                form.Show();
                Application.DoEvents();
                Assert.True(TestApp.Field<RibbonBarWrapper>(form, "ribbonBar").DisplayOrdersShowVoidedButton.Checked);
                form.Close();
                // Restores and saves the All filter so later tests start with every document
                // shown.
                Settings.Default.ViewFilter = ViewOrderStatus.All;
                Settings.Default.Save();
            });
        }

        [Fact]
        public void NewOrdersAndEstimatesStartFromTheOrdersTabAndFromAServiceItem()
        {
            TestApp.BehindGate();
            var itemId = Seed((dc, site) =>
            {
                // One service item with a counter of 1234 and its own new customer, so the order
                // started from it can be checked against these values.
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
                // Snapshotting the open forms lets Except find exactly the windows that the
                // buttons open.
                var before = Application.OpenForms.OfType<OrderForm>().ToList();
                Click(main, bar.NewOrderButton);
                Click(main, bar.NewEstimateButton);
                var forms = Application.OpenForms.OfType<OrderForm>().Except(before).ToList();
                // Except keeps the order of Application.OpenForms, which here is opening order:
                // the order first, then the estimate.
                Assert.Equal(new[] { OrderDocumentType.Order, OrderDocumentType.Estimate }, forms.Select(f => Order(f).OrderHeader.DocumentType).ToArray());
                Assert.Equal(new[] { OrderStatus.Open, OrderStatus.EstimateSent }, forms.Select(f => Order(f).OrderHeader.Status).ToArray());
                Assert.Equal(new[] { "Order - New Order", "Estimate - New Estimate" }, forms.Select(f => f.Text).ToArray());
                // A new document gets an Interaction before it is ever saved.
                Assert.All(forms, f => Assert.NotNull(Order(f).OrderHeader.Interaction));
                forms.ForEach(f => f.Close());

                var serviceItems = TestApp.Field<ServiceItemListUserControl>(main, "serviceItemListUserControl1");
                Ribbon.Click(main, bar.ServiceItemTab.Caption);
                var end = DateTime.Now.AddSeconds(30);
                // Waits up to 30 seconds for the service item list to finish loading before a row
                // is selected.
                while (serviceItems.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
                TestApp.Field<ListView>(serviceItems, "listView").Items[0].Selected = true;
                // Starting an order from the selected item copies its id, its customer's full
                // name, its plate and its counter into the new header, as the next assertion
                // checks.
                Call(serviceItems, "orderToolStripMenuItem_Click", serviceItems, EventArgs.Empty);
                var order = Order(Application.OpenForms.OfType<OrderForm>().Except(before).Single());
                Assert.Equal(new object[] { itemId, "Ann Lee", "ABC123", 1234 }, new object[] { order.OrderHeader.OrderDetailServiceItem.ServiceItemId,
                    order.OrderHeader.CustomerName, order.OrderHeader.ServiceItemPlate, order.OrderHeader.OrderDetailServiceItem.Counter });
                // Save returns true only when the header passes its checks; here the customer
                // comes from the service item.
                Assert.True(order.Save());
                order.ParentForm.Close();
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                // The first order saved gets the number ORD0001.
                Assert.Equal("ORD0001", dc.OrderHeaders.Single(p => p.OrderDetailServiceItem.ServiceItemId == itemId).DocumentNumber);
                var item = dc.ServiceItems.Single(p => p.Id == itemId);
                // Saving the order leaves the item's model year and service dates unset.
                Assert.Equal(new object[] { null, null, null }, new object[] { item.ModelYear, item.LastServiced, item.InspectionDue });
            }
        }
        [Fact]
        public void HeaderNeedsACustomerAndADateNotAheadAndSavesWithTheNextNumber()
        {
            TestApp.BehindGate();
            // Two service items belong to two customers, so the picker's single row shows it
            // filters by the chosen customer.
            var customerId = Seed((dc, site) =>
            {
                var c = NewCustomer(site, "Zimmer");
                dc.ServiceItems.InsertAllOnSubmit(new[] { new ServiceItem { SiteId = site.Id, Make = "Saab", PlateNumber = "ABC123", ModelYear = 2010, Counter = 5000, Customer = c },
                    new ServiceItem { SiteId = site.Id, Make = "Ford", PlateNumber = "XYZ789", ModelYear = 2012, Customer = NewCustomer(site) } });
                return c;
            }).Id;
            // Captured outside Ui.Run so the database check after the run can find the saved
            // header.
            int id = 0;
            Ui.Run(() =>
            {
                // A form without an Id opens a new document only after Add, which is called before
                // Show.
                var form = new OrderForm();
                form.Add();
                form.Show();
                Application.DoEvents();
                var order = Order(form);
                Click(form, Bar(form).SaveQuickAccessButton);
                // With no customer the save is refused and the message is recorded in
                // Dialogs.Messages.
                Assert.Equal("Customer cannot be empty.", Dialogs.Messages.Last());

                // The handler runs when the customer picker opens: a partial, lower-case surname
                // is typed and OK is pressed, and the picker must resolve it to the seeded
                // customer.
                Dialogs.Handle<CustomerPickerForm>(f =>
                {
                    TestApp.Field<TextBox>(f, "findTextBox").Text = "zimm";
                    TestApp.Field<Button>(f, "okButton").PerformClick();
                });
                Click(form, Bar(form).FindCustomerButton);
                Assert.Equal(new object[] { customerId, "Ann Zimmer" }, new object[] { order.OrderHeader.OrderDetailCustomer.CustomerId, order.OrderHeader.CustomerName });
                // The service item picker offers only this customer's items.
                Dialogs.Handle<ServiceItemPickerForm>(f =>
                {
                    var pick = TestApp.Field<ServiceItemPickListUserControl>(f, "pickListUserControl");
                    var end = DateTime.Now.AddSeconds(30);
                    while (pick.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
                    var view = TestApp.Field<ListView>(pick, "listView");
                    // Only one of the two seeded items is offered, the one of the chosen customer.
                    Assert.Equal(1, view.VirtualListSize);
                    view.Items[0].Selected = true;
                    TestApp.Field<Button>(f, "okButton").PerformClick();
                });
                TestApp.Field<ServiceItemLinkUserControl>(order, "serviceItemLinkUserControl1").RaiseFindButtonClick();
                Application.DoEvents();
                // Picking the item copies its plate and its counter of 5000 into the header.
                Assert.Equal(new object[] { "ABC123", 5000 }, new object[] { order.OrderHeader.ServiceItemPlate, order.OrderHeader.OrderDetailServiceItem.Counter });
                var date = Part<DateTimePicker>(form, "documentDateDateTimePicker");
                date.Value = DateTime.Today.AddDays(1);
                Click(form, Bar(form).SaveQuickAccessButton);
                // A date of tomorrow is refused with its own message; the date is then reset to
                // today.
                Assert.Equal("Document date cannot be after today.", Dialogs.Messages.Last());
                date.Value = DateTime.Today;
                foreach (var box in new[] { Tuple.Create("purchaseOrderNumberTextBox", "PO-7"), Tuple.Create("notesTextBox", "Rattle at 80") })
                {
                    var textBox = Part<TextBox>(form, box.Item1);
                    // Each box gets focus before its text changes, as when the user types into it.
                    textBox.Focus();
                    textBox.Text = box.Item2;
                }
                Click(form, Bar(form).SaveQuickAccessButton);
                // Two messages means only the two refusals above; the final save added none.
                Assert.Equal(2, Dialogs.Messages.Count);
                id = order.Id;
                Assert.Equal("ORD0001", Part<TextBox>(form, "orderNumberTextBox").Text);
                // After saving, the title shows the document type, the new number, the customer's
                // name and the plate in parentheses.
                Assert.Equal("Order - ORD0001 Ann Zimmer (ABC123)", form.Text);
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                var o = dc.OrderHeaders.Single(p => p.Id == id);
                Assert.Equal(new object[] { "ORD0001", "PO-7", "Rattle at 80", DateTime.Today, customerId, "ABC123" },
                    new object[] { o.DocumentNumber, o.PurchaseOrderNumber, o.Notes, o.DocumentDate.Value.Date, o.OrderDetailCustomer.CustomerId, o.OrderDetailServiceItem.ServiceItem.PlateNumber });
            }
        }

        [Fact]
        public void AttentionItemsAreTypedInAndRemindersOfTheServiceItemCanBeResolved()
        {
            TestApp.BehindGate();
            // The invoiced order holds an alert-flagged attention item and shares the service item
            // with the open order, so opening the open order should show that item as a reminder.
            var ids = Seed((dc, site) =>
            {
                var c = NewCustomer(site);
                var item = new ServiceItem { SiteId = site.Id, Make = "Saab", PlateNumber = "ABC123", ModelYear = 2010, Customer = c };
                var old = NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Invoiced, "O-1");
                old.OrderDetailServiceItem = new OrderDetailServiceItem { ServiceItem = item };
                dc.OrderDetailNeedAttentions.InsertOnSubmit(new OrderDetailNeedAttention { OrderHeader = old, Description = "Brakes squeal", ShowAlert = true });
                var now = NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Open, "O-2");
                now.OrderDetailServiceItem = new OrderDetailServiceItem { ServiceItem = item };
                dc.OrderHeaders.InsertAllOnSubmit(new[] { old, now });
                return new[] { old, now };
            }).Select(p => p.Id).ToArray();
            Ui.Run(() =>
            {
                var form = Open(ids[1]);
                var reminders = Part<ListView>(form, "listView1");
                // The reminder list of the open order holds the old order's alert item.
                Assert.Equal(new[] { "Brakes squeal" }, reminders.Items.Cast<ListViewItem>().Select(i => i.Text).ToArray());
                var lines = Part<OrderDetailNeedAttentionUserControl>(form, "orderDetailNeedAttentionUserControl1");
                var grid = TestApp.Field<DataGridView>(lines, "orderDetailNeedAttentionsDataGridView");
                // Typing into the new row adds an item; the comment then goes on row 0, the item
                // just added, and a second item is typed into the next new row.
                Type(grid, "descriptionDataGridViewTextBoxColumn", -1, "Oil leak");
                Type(grid, "commentDataGridViewTextBoxColumn", 0, "rear main seal");
                Type(grid, "descriptionDataGridViewTextBoxColumn", -1, "Wipers");
                // Enter left the user on a new, untouched item; it is dropped when the grid is left.
                Assert.Equal(new[] { "Oil leak", "Wipers", null }, lines.TypedList.Select(p => p.Description).ToArray());
                // Selecting row 1, the second item, and moving it up puts it first.
                grid.CurrentCell = grid[0, 1];
                Call(lines, "moveUpToolStripMenuItem_Click", lines, EventArgs.Empty);
                reminders.Items[0].Selected = true;
                // Marking the selected reminder resolved takes it off the list; the check after
                // the run shows the old order's item stored as resolved.
                Call(Order(form), "markResolvedToolStripMenuItem_Click", form, EventArgs.Empty);
                Assert.Empty(reminders.Items);
                Click(form, Bar(form).SaveQuickAccessButton);
                Assert.Empty(Dialogs.Messages);
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                Assert.True(dc.OrderDetailNeedAttentions.Single(p => p.OrderHeaderId == ids[0]).Resolved);
                // Rows come back by SortOrder: the moved item first, and a null comment joins as
                // an empty string. Only two rows are stored, so the untouched new item was not
                // saved.
                Assert.Equal(new[] { "Wipers/", "Oil leak/rear main seal" }, dc.OrderDetailNeedAttentions.Where(p => p.OrderHeaderId == ids[1]).OrderBy(p => p.SortOrder)
                    .ToList().Select(p => p.Description + "/" + p.Comment).ToArray());
            }
        }

        [Fact]
        public void LabourLineTakesItsItemSubItemCustomerRateAndDiscount()
        {
            TestApp.BehindGate();
            var id = Seed((dc, site) =>
            {
                // Single requires the site to have exactly one labour item; the seeded sub-item
                // hangs under it.
                var labour = site.LabourItems.Single();
                dc.GetTable<LabourSubItem>().InsertOnSubmit(new LabourSubItem { SiteId = site.Id, LabourItemId = labour.Id, Description = "Brake job", AllowedHours = 1.5, Amount = 90m });
                dc.Technicians.InsertOnSubmit(new Technician { SiteId = site.Id, Name = "Tom" });
                var order = NewDocument(site, NewCustomer(site), OrderDocumentType.Order, OrderStatus.Open, "O-1");
                dc.OrderHeaders.InsertOnSubmit(order);
                return order;
            }).Id;
            Ui.Run(() =>
            {
                var form = Open(id);
                // The menu handler shows the labour page of the order window before its grid is
                // used.
                Call(Order(form), "serviceToolStripMenuItem_Click", form, EventArgs.Empty);
                var lines = Part<OrderDetailServiceLabourUserControl>(form, "orderDetailServiceLabourUserControl1");
                var grid = TestApp.Field<DataGridView>(lines, "dataGridView");
                PickFirst(grid, "labourItemDataGridViewColumn", -1);
                var line = lines.TypedList.Single();
                // A line started from the labour item takes its code, the labour sales category
                // and the tax and shop supply flags, and takes price 80 from the customer with 1
                // unit.
                Assert.Equal(new object[] { "LAB", "Labour", true, false, true, 80m, 1.0 },
                    new object[] { line.LabourItem.Code, line.SalesCategory.Name, line.Tax1, line.Tax2, line.ShopSupplies, line.Price, line.Units });

                // Picking the sub-item in the first row should set the description and 1.5 hours
                // while the price stays 80, not the sub-item's 90.
                grid.CurrentCell = grid[grid.Columns["labourSubItemDataGridViewComboBoxColumn"].Index, 0];
                Assert.True(grid.BeginEdit(true));
                ((ComboBox)grid.EditingControl).SelectedIndex = 0;
                grid.NotifyCurrentCellDirty(true);
                Assert.True(grid.EndEdit());
                // Moving the current cell away lets the grid finish the pick before the line is
                // read.
                grid.CurrentCell = grid[grid.Columns["descriptionDataGridViewTextBoxColumn"].Index, 0];
                Application.DoEvents();
                Assert.Equal(new object[] { "Brake job", 1.5, 80m }, new object[] { line.Description, line.Units, line.Price });
                // 10 is typed as a percentage; the stored value is 0.1, as the database check
                // after the run shows.
                Type(grid, "discountPercentDataGridViewTextBoxColumn", 0, "10");
                // Entering and leaving without typing must keep the 10 %; otherwise the total
                // below would not be 144.
                EnterAndLeave(grid, "discountPercentDataGridViewTextBoxColumn", 0);
                Type(grid, "unitsDataGridViewTextBoxColumn", 0, "2");
                // The technician is typed by name into its combo box column.
                Type(grid, "technicianDataGridViewComboBoxColumn", 0, "Tom");
                // 2 h at 80.00 less 10 %.
                Assert.Equal(144m, line.LineTotal);
                PickFirst(grid, "labourItemDataGridViewColumn", -1);
                Type(grid, "descriptionDataGridViewTextBoxColumn", 1, "Road test");
                var second = lines.TypedList.ElementAt(1);
                // The second line takes the first line's technician and totals 80, one hour at 80
                // with no discount.
                Assert.Equal(new object[] { line.TechnicianId, 80m }, new object[] { second.TechnicianId, second.LineTotal });
                // Service total is 144 + 80 = 224. The order total is 224 + 11.20 shop supplies (5
                // % of 224) + 11.76 tax 1 (5 % of 235.20) = 246.96.
                Assert.Equal(new[] { 224m, 246.96m }, new[] { Shown(form, "totalServiceTextBox"), Shown(form, "totalOrderTextBox") });
                Click(form, Bar(form).SaveQuickAccessButton);
                Assert.Empty(Dialogs.Messages);
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                Assert.Equal(2, dc.OrderDetailServiceLabours.Count(p => p.OrderHeaderId == id));
                var line = dc.OrderDetailServiceLabours.Where(p => p.OrderHeaderId == id).OrderBy(p => p.Id).First();
                Assert.Equal(new object[] { 144m, 0.1, "Tom", "Brake job" }, new object[] { line.LineTotal, line.DiscountPercent, line.Technician == null ? null : line.Technician.Name, line.LabourSubItem.Description });
                var order = dc.OrderHeaders.Single(p => p.Id == id);
                // Shop supplies at the site's 5 % of 224.00 and tax 1 on lines and shop supplies.
                Assert.Equal(new[] { 224m, 16m, 11.2m, 11.76m, 246.96m }, new[] { order.TotalService, order.TotalDiscount, order.TotalShopSupplies, order.Tax1, order.Total });
            }
        }

        [Fact]
        public void ALabourLineWithoutALabourCodeIsRefusedForItsCode()
        {
            TestApp.BehindGate();
            var id = Seed((dc, site) =>
            {
                var order = NewDocument(site, NewCustomer(site), OrderDocumentType.Order, OrderStatus.Open, "O-1");
                dc.OrderHeaders.InsertOnSubmit(order);
                return order;
            }).Id;
            Ui.Run(() =>
            {
                var form = Open(id);
                Call(Order(form), "serviceToolStripMenuItem_Click", form, EventArgs.Empty);
                var grid = TestApp.Field<DataGridView>(Part<OrderDetailServiceLabourUserControl>(form, "orderDetailServiceLabourUserControl1"), "dataGridView");
                // A line with only a description has no labour code.
                Type(grid, "descriptionDataGridViewTextBoxColumn", -1, "Road test");
                Click(form, Bar(form).SaveQuickAccessButton);
                // The save stops on this one message, and nothing else is shown.
                Assert.Equal(new[] { Resources.ServiceLabourCodesAreBlank }, Dialogs.Messages);
                // The next question is answered No. The database check below shows no labour line
                // reached the database.
                Dialogs.Answer(DialogResult.No);
                form.Close();
            });
            using (var dc = TestApp.Db())
                Assert.Empty(dc.OrderDetailServiceLabours.Where(p => p.OrderHeaderId == id));
        }

        /// <summary>
        /// Lines: labour 2 x 62.50 less 20 % = 100.00 (tax 1 and 2), stock 50.00 (tax 1), other 20.10 (tax 1, no shop supplies);
        /// taxes 5 % and 7 %, shop supplies taxed with tax 1 only. Line tax 1 is 5.00 + 2.50 + 1.01 (1.005 rounded away from zero).
        /// </summary>
        [Theory]
        [InlineData(ShopSupplyCalculation.None, 10, 0, 0, true, false, false, 0, 8.51, 7.00, 185.61)]
        [InlineData(ShopSupplyCalculation.Absolute, 7.5, 0, 0, true, false, false, 7.50, 8.89, 7.00, 193.49)]
        [InlineData(ShopSupplyCalculation.Percentage, 10, 0, 15, true, false, false, 15.00, 9.26, 7.00, 201.36)]
        [InlineData(ShopSupplyCalculation.PercentageServices, 10, 12, 0, true, false, false, 12.00, 9.11, 7.00, 198.21)]
        [InlineData(ShopSupplyCalculation.PercentageStock, 10, 0, 0, true, false, false, 5.00, 8.76, 7.00, 190.86)]
        [InlineData(ShopSupplyCalculation.Percentage, 10, 0, 0, false, false, false, 0, 8.51, 7.00, 185.61)]
        [InlineData(ShopSupplyCalculation.None, 0, 0, 0, true, true, false, 0, 8.51, 7.35, 185.96)]
        [InlineData(ShopSupplyCalculation.Absolute, 7.5, 0, 0, true, false, true, 7.50, 0, 7.00, 184.60)]
        [InlineData(ShopSupplyCalculation.None, 0, 0, 0, true, true, false, 0, 3.51, 7.00, 180.61, false)]
        public void TotalsFollowShopSuppliesTaxesAndExemptions(ShopSupplyCalculation method, double rate, double min, double max, bool flagged,
            bool tax2OnTax1, bool tax1Exempt, double shopSupplies, double tax1, double tax2, double total, bool labourTax1 = true)
        {
            // Rows as figures: lines total 100 + 50 + 20.10 = 170.10 and the discount is 20 % of
            // 125 = 25. Absolute gives 7.50, and tax 1 is 8.51 + 0.375, rounded to 8.89.
            // Percentage takes 10 % of the flagged 150 = 15. PercentageServices takes 10 % of 100,
            // raised to the minimum 12. PercentageStock takes 10 % of 50 = 5.
            TestApp.BehindGate();
            var id = Seed((dc, site) =>
            {
                var setting = site.Setting;
                setting.ShopSuppliesCalculationMethod = method;
                setting.ShopSuppliesRate = rate;
                setting.ShopSuppliesMin = (decimal)min;
                setting.ShopSuppliesMax = (decimal)max;
                // With tax 2 on tax 1, tax 2 is 7 % of 100 + 5.00 = 7.35; without tax 1 on labour
                // it stays 7.00 and tax 1 drops to 3.51.
                setting.TaxProfile.Tax2OnTax1 = tax2OnTax1;
                var customer = NewCustomer(site);
                // A customer exempt from tax 1 leaves tax 1 at 0, so that row totals 170.10 + 7.50
                // + 7.00 = 184.60.
                customer.Tax1Exempt = tax1Exempt;
                var order = NewDocument(site, customer, OrderDocumentType.Order, OrderStatus.Open, "O-1");
                dc.OrderHeaders.InsertOnSubmit(order);
                var stock = new StockItem { SiteId = site.Id, Name = "Pads", SupplierCodeNumber = "P1", InternalCodeNumber = "P1", SalesCategory = setting.PartSalesCategory, StockCategory = site.StockCategories.First() };
                var other = new OtherItem { SiteId = site.Id, Name = "Disposal", SalesCategoryId = setting.FeeSalesCategory.Id };
                // Submitting here gives the order its Id, which the lines below refer to through
                // OrderHeaderId.
                dc.SubmitChanges();
                // Lines are stored with their totals already worked out, so the window only sums
                // them.
                dc.OrderDetailServiceLabours.InsertOnSubmit(new OrderDetailServiceLabour { OrderHeaderId = order.Id, LabourItem = site.LabourItems.Single(), SalesCategory = setting.LabourSalesCategory,
                    Description = "Brakes", Units = 2, Price = 62.5m, DiscountPercent = 0.2, LineTotal = 100m, Tax1 = labourTax1, Tax2 = true, ShopSupplies = flagged });
                dc.GetTable<OrderDetailStockItem>().InsertOnSubmit(new OrderDetailStockItem { OrderHeaderId = order.Id, StockItem = stock, SalesCategoryId = setting.PartSalesCategory.Id,
                    Description = "Pads", Units = 1, Price = 50m, LineTotal = 50m, Tax1 = true, ShopSupplies = flagged });
                dc.GetTable<OrderDetailOtherItem>().InsertOnSubmit(new OrderDetailOtherItem { OrderHeaderId = order.Id, OtherItem = other, SalesCategoryId = setting.FeeSalesCategory.Id,
                    Description = "Disposal", Units = 1, Price = 20.1m, LineTotal = 20.1m, Tax1 = true });
                return order;
            }).Id;
            // Expected figures in box order: lines, discount, shop supplies, subtotal as lines
            // plus shop supplies, tax 1, tax 2 and total.
            var expected = new[] { 170.10m, 25m, (decimal)shopSupplies, 170.10m + (decimal)shopSupplies, (decimal)tax1, (decimal)tax2, (decimal)total };
            Ui.Run(() =>
            {
                var form = Open(id);
                // The service, stock and other boxes are summed so they compare with the single
                // lines figure of 170.10.
                Assert.Equal(expected, new[] { "totalServiceTextBox", "totalDiscountTextBox", "totalShopSuppliesTextBox", "subTotalTextBox", "tax1TextBox", "tax2TextBox", "totalOrderTextBox" }
                    .Select(p => p == "totalServiceTextBox" ? Shown(form, p) + Shown(form, "totalStockTextBox") + Shown(form, "totalOtherTextBox") : Shown(form, p)).ToArray());
                Click(form, Bar(form).SaveQuickAccessButton);
                Assert.Empty(Dialogs.Messages);
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                var o = dc.OrderHeaders.Single(p => p.Id == id);
                // The same figures are stored on the header after the save.
                Assert.Equal(expected, new[] { o.TotalService + o.TotalStock + o.TotalOther, o.TotalDiscount, o.TotalShopSupplies, o.SubTotal, o.Tax1, o.Tax2, o.Total });
            }
        }
        [Fact]
        public void OverriddenShopSuppliesAreTypedInAndTheTotalsFollowBeforeSave()
        {
            TestApp.BehindGate();
            var id = Seed((dc, site) =>
            {
                site.Setting.ShopSuppliesCalculationMethod = ShopSupplyCalculation.Absolute;
                site.Setting.ShopSuppliesRate = 7.5;
                var order = NewDocument(site, NewCustomer(site), OrderDocumentType.Order, OrderStatus.Open, "O-1");
                dc.OrderHeaders.InsertOnSubmit(order);
                dc.SubmitChanges();
                dc.OrderDetailServiceLabours.InsertOnSubmit(new OrderDetailServiceLabour { OrderHeaderId = order.Id, LabourItem = site.LabourItems.Single(), SalesCategory = site.Setting.LabourSalesCategory,
                    Description = "Brakes", Units = 1, Price = 100m, LineTotal = 100m, ShopSupplies = true });
                return order;
            }).Id;
            Ui.Run(() =>
            {
                var form = Open(id);
                var box = TestApp.Field<TextBox>(form.DataItemControl, "totalShopSuppliesTextBox");
                // The shop supplies box is read-only until the override box is checked.
                Assert.True(box.ReadOnly);
                TestApp.Field<CheckBox>(form.DataItemControl, "overrideShopSuppliesCheckBox").Checked = true;
                Assert.False(box.ReadOnly);
                box.Text = "20";
                // Typing 20 updates the totals before any save: subtotal 100 + 20 = 120, tax 1 of
                // 5 % on the 20 = 1, total 121.
                Assert.Equal(new[] { 120m, 1m, 121m }, new[] { Shown(form, "subTotalTextBox"), Shown(form, "tax1TextBox"), Shown(form, "totalOrderTextBox") });
                Click(form, Bar(form).SaveQuickAccessButton);
                form.Close();
            });
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { 20m, 121m }, dc.OrderHeaders.Where(p => p.Id == id).Select(p => new[] { p.TotalShopSupplies, p.Total }).Single());
        }

        [Fact]
        public void OtherItemLineIsAddedFromTheMenuWithQuantityDiscountAndTechnician()
        {
            TestApp.BehindGate();
            var id = Seed((dc, site) =>
            {
                // The seeded other item has selling price 100, which a picked line should take as
                // its price.
                dc.OtherItems.InsertOnSubmit(new OtherItem { SiteId = site.Id, Name = "Towing", SalesCategoryId = site.Setting.FeeSalesCategory.Id, SellingPrice1 = 100m });
                dc.Technicians.InsertOnSubmit(new Technician { SiteId = site.Id, Name = "Tom" });
                var order = NewDocument(site, NewCustomer(site), OrderDocumentType.Order, OrderStatus.Open, "O-1");
                dc.OrderHeaders.InsertOnSubmit(order);
                return order;
            }).Id;
            Ui.Run(() =>
            {
                var form = Open(id);
                Call(Order(form), "otherToolStripMenuItem_Click", form, EventArgs.Empty);
                var lines = Part<OrderDetailOtherItemUserControl>(form, "orderDetailOtherItemUserControl1");
                var grid = TestApp.Field<DataGridView>(lines, "dataGridView");
                // The page's add command adds row 0, which the steps below fill in.
                TestApp.Field<ToolStripMenuItem>(lines, "addToolStripMenuItem").PerformClick();
                PickFirst(grid, "OtherItem", 0);
                Type(grid, "Units", 0, "2");
                Type(grid, "DiscountPercent", 0, "10");
                // Entering and leaving the discount cell without typing must keep the 10 %.
                EnterAndLeave(grid, "DiscountPercent", 0);
                Type(grid, "TechnicianId", 0, "Tom");
                // 2 units at 100 less 10 % gives 180, with a 20 discount.
                Assert.Equal(new[] { 180m, 20m }, new[] { Shown(form, "totalOtherTextBox"), Shown(form, "totalDiscountTextBox") });
                Click(form, Bar(form).SaveQuickAccessButton);
                Assert.Empty(Dialogs.Messages);
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                var line = dc.GetTable<OrderDetailOtherItem>().Single(p => p.OrderHeaderId == id);
                // Tax1 is stored true on the line, though no test step set it.
                Assert.Equal(new object[] { "Towing", 2.0, 0.1, 180m, "Tom", true }, new object[] { line.Description, line.Units, line.DiscountPercent, line.LineTotal,
                    dc.Technicians.Single(p => p.Id == line.TechnicianId).Name, line.Tax1 });
                Assert.Equal(180m, dc.OrderHeaders.Single(p => p.Id == id).TotalOther);
            }
        }

        [Fact]
        public void BayAndTechnicianAreAllocatedOnOrdersOnly()
        {
            TestApp.BehindGate();
            var ids = Seed((dc, site) =>
            {
                dc.Technicians.InsertOnSubmit(new Technician { SiteId = site.Id, Name = "Tom" });
                var c = NewCustomer(site);
                var docs = new[] { NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Open, "O-1"), NewDocument(site, c, OrderDocumentType.Estimate, OrderStatus.EstimateSent, "E-1") };
                dc.OrderHeaders.InsertAllOnSubmit(docs);
                return docs;
            }).Select(p => p.Id).ToArray();
            Ui.Run(() =>
            {
                var estimate = Open(ids[1]);
                // The estimate's window has no allocation page among its tabs.
                Assert.DoesNotContain(Part<TabPage>(estimate, "allocationTabPage"), Part<TabControl>(estimate, "orderTabControl").TabPages.Cast<TabPage>());
                estimate.Close();
                var form = Open(ids[0]);
                // The menu handler shows the allocation page of the order window.
                Call(Order(form), "resourcesToolStripMenuItem_Click", form, EventArgs.Empty);
                var bay = Part<ComboBox>(form, "resourceScheduleIdComboBox");
                var technician = Part<ComboBox>(form, "technicianIdComboBox");
                foreach (var box in new[] { bay, technician })
                {
                    box.Focus();
                    box.SelectedIndex = 0;
                    // Assigning SelectedIndex from code does not raise SelectionChangeCommitted,
                    // so it is raised by reflection for the bound value to change as on a user
                    // pick.
                    Call(box, "OnSelectionChangeCommitted", EventArgs.Empty);
                }
                Click(form, Bar(form).SaveQuickAccessButton);
                // After the save, each box still shows its first entry.
                Assert.Equal(new[] { "Bay 1", "Tom" }, new[] { bay.Text, technician.Text });
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                var order = dc.OrderHeaders.Single(p => p.Id == ids[0]);
                Assert.Equal(new[] { "Bay 1", "Tom" }, new[] { order.ResourceSchedule.Name, order.Technician.Name });
            }
        }

        [Fact]
        public void AttachmentsAreAddedToANewOrderAndSavedAfterItThenRemoved()
        {
            TestApp.BehindGate();
            // The customer is stored on its own here because the new order is given only its id.
            var customerId = Seed((dc, site) => { var c = NewCustomer(site); dc.Customers.InsertOnSubmit(c); return c; }).Id;
            // The temp file's name and text are checked after upload to compare what was stored.
            var file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "estimate-photo.txt");
            System.IO.File.WriteAllText(file, "dent on the left door");
            int id = 0;
            Ui.Run(() =>
            {
                // CustomerId is set before Add, so the new order starts with that customer and can
                // be saved.
                var form = new OrderForm { CustomerId = customerId };
                form.Add();
                form.Show();
                Application.DoEvents();
                Call(Order(form), "attachmentsToolStripMenuItem_Click", form, EventArgs.Empty);
                var attachments = Part<AttachmentListUserControl>(form, "attachmentListUserControl1");
                // When the file dialog opens, the path is typed into its first visible editable
                // combo box, and the button whose text without its ampersand reads Open is
                // clicked.
                Dialogs.Handle<Form>(f =>
                {
                    Controls(f).OfType<ComboBox>().First(c => c.Visible && c.DropDownStyle == ComboBoxStyle.DropDown).Text = file;
                    Controls(f).OfType<Button>().First(b => b.Text.Replace("&", "") == "Open").PerformClick();
                });
                TestApp.Field<ToolStripMenuItem>(attachments, "addToolStripMenuItem").PerformClick();
                var list = TestApp.Field<ListView>(attachments, "listView");
                // Before any save the list shows the attachment by its file name only.
                Assert.Equal("estimate-photo.txt", list.Items.Cast<ListViewItem>().Single().Text);
                Click(form, Bar(form).SaveQuickAccessButton);
                Assert.Empty(Dialogs.Messages);
                id = Order(form).Id;
                // The attachment is stored under parent type OrderHeader and the new order's id,
                // once the order has an id after its save; its bytes decode back to the file's
                // text.
                using (var dc = TestApp.Db())
                    Assert.Equal("dent on the left door", System.Text.Encoding.UTF8.GetString(dc.GetTable<Attachment>().Single(p => p.ParentType == "OrderHeader" && p.ParentId == id).Content.ToArray()));

                list.Items[0].Selected = true;
                // Yes is queued before the remove command so its confirmation is answered Yes.
                Dialogs.Answer(DialogResult.Yes);
                TestApp.Field<ToolStripMenuItem>(attachments, "removeToolStripMenuItem").PerformClick();
                Assert.Empty(list.Items);
                // The second save stores the removal; the check after the run finds no attachment
                // left for the order's id.
                Click(form, Bar(form).SaveQuickAccessButton);
                form.Close();
            });
            using (var dc = TestApp.Db())
                Assert.Empty(dc.GetTable<Attachment>().Where(p => p.ParentId == id));
        }

        static System.Collections.Generic.IEnumerable<Control> Controls(Control parent)
        {
            // Walks the whole control tree depth first, each control followed by all its
            // descendants, so the dialog's nested combo box and button can be found.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Controls(c)));
        }

        [Fact]
        public void HistoryListsTheChainAndOpensADocument()
        {
            TestApp.BehindGate();
            var ids = Seed((dc, site) =>
            {
                var c = NewCustomer(site);
                // The chain is estimate to order to invoice through DocumentLinkId, with dates
                // three and two days back; a second open order is not linked.
                var estimate = NewDocument(site, c, OrderDocumentType.Estimate, OrderStatus.EstimateConverted, "E-1");
                estimate.DocumentDate = DateTime.Today.AddDays(-3);
                dc.OrderHeaders.InsertOnSubmit(estimate);
                // Each document is submitted before the next one so its Id exists when the next
                // one links to it.
                dc.SubmitChanges();
                var order = NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Invoiced, "O-1");
                // The order shares the estimate's Interaction, and the invoice has none.
                order.Interaction = estimate.Interaction;
                order.DocumentDate = DateTime.Today.AddDays(-2);
                order.DocumentLinkId = estimate.Id;
                dc.OrderHeaders.InsertOnSubmit(order);
                dc.SubmitChanges();
                var invoice = NewDocument(site, c, OrderDocumentType.Invoice, OrderStatus.PartialCheckout, "I-1");
                invoice.Interaction = null;
                invoice.DocumentLinkId = order.Id;
                dc.OrderHeaders.InsertAllOnSubmit(new[] { invoice, NewDocument(site, c, OrderDocumentType.Order, OrderStatus.Open, "O-2") });
                return new[] { estimate, order, invoice };
            }).Select(p => p.Id).ToArray();
            Ui.Run(() =>
            {
                var form = Open(ids[1]);
                Call(Order(form), "historyToolStripMenuItem_Click", form, EventArgs.Empty);
                var list = TestApp.Field<ListView>(Part<DocumentHistoryUserControl>(form, "documentHistoryUserControl1"), "listView");
                // Opened on the middle document, the history lists the whole chain from the
                // estimate to the invoice, and the unlinked order is not listed.
                Assert.Equal(new[] { "E-1", "O-1", "I-1" }, list.Items.Cast<ListViewItem>().Select(i => i.Text).ToArray());
                var before = Application.OpenForms.OfType<OrderForm>().ToList();
                list.Items[2].Selected = true;
                // Activating the third item, the invoice, opens a window for it, found as the one
                // new window.
                Call(TestApp.Field<DocumentHistoryUserControl>(Order(form), "documentHistoryUserControl1"), "listView_ItemActivate", list, EventArgs.Empty);
                var opened = Application.OpenForms.OfType<OrderForm>().Except(before).Single();
                Assert.Equal(ids[2], opened.Id);
                opened.Close();
                form.Close();
            });
        }
    }
}
