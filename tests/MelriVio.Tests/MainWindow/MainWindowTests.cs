/*
 * Drives the main window on the UI thread and checks its tabs, entity lists, Go To, global search,
 * new interaction wizard and role-based ribbon. Seed writes three rows per list through a fresh
 * data context and returns their Ids by list name. The tests compare those Ids with what each list
 * control caches and shows. WithMainForm opens the window and afterwards closes it and any record
 * windows. Ribbon tabs and buttons are reached by reflection on the wrapper's properties or
 * private fields, and control events are raised by invoking their non-public On methods.
 * Application.DoEvents follows each click or event so queued UI work runs before the next
 * assertion.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using XtremeCommandBars;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Jobs 12-16: the main window's tabs, its lists, Go To, the global search and the new interaction wizard.</summary>
    public class MainWindowTests
    {
        /// <summary>One list of the main window: its tab, control, ribbon buttons (by wrapper property) and test words.</summary>
        public class List
        {
            /// <summary>
            /// Tab, Refresh, Open and the other button fields name properties of the ribbon
            /// wrapper, read by reflection. Control names the main window's private list field.
            /// Name is both the Seed key and the middle of built button names such as
            /// FindCustomerButton. Display is null for lists without Active/Inactive/All buttons,
            /// and CheckList then expects every seeded row to show. Find holds the words typed into
            /// the find dialog, and Column is the header sorted by.
            /// </summary>
            public string Tab, Control, Name, Refresh, Display, Find, Column, Open, Form;
            public override string ToString() { return Name; }
        }

        /// <summary>
        /// Orders has no Display, so CheckList skips the inactive filter for it and expects all
        /// three seeded orders, including the third, to be listed.
        /// </summary>
        static readonly List Orders = new List { Tab = "OrdersTab", Control = "orderListUserControl1", Name = "Order", Open = "OpenOrderButton", Form = "OrderForm", Refresh = "RefreshOrdersButton", Find = "smith abc", Column = "Customer" };
        static readonly List ServiceItems = new List { Tab = "ServiceItemTab", Control = "serviceItemListUserControl1", Name = "ServiceItem", Open = "OpenServiceItemButton", Form = "ServiceItemForm", Refresh = "RefreshServiceButton", Display = "ServiceItems", Find = "smith abc", Column = "Make" };
        static readonly List Suppliers = new List { Tab = "SuppliersTab", Control = "supplierListUserControl1", Name = "Supplier", Open = "OpenSupplierButton", Form = "SupplierForm", Refresh = "RefreshSuppliersButton", Display = "Suppliers", Find = "smith ottawa", Column = "Name" };
        /// <summary>
        /// These four lists share the find words and sort column, so
        /// ListsFindFilterSortRefreshAndSelect runs them together in one window; EntityLists[0] is
        /// the customer list, which other tests also use alone.
        /// </summary>
        static readonly List[] EntityLists =
        {
            new List { Tab = "CustomersTab", Control = "customerListUserControl1", Name = "Customer", Open = "OpenCustomerButton", Form = "CustomerForm", Refresh = "RefreshCustomersButton", Display = "Customers", Find = "smith ottawa", Column = "Name" },
            new List { Tab = "StockItemsTab", Control = "stockItemListUserControl1", Name = "StockItem", Open = "OpenStockItemButton", Form = "StockItemForm", Refresh = "RefreshStockItemsButton", Display = "StockItems", Find = "smith ottawa", Column = "Name" },
            new List { Tab = "OtherTab", Control = "otherItemListUserControl1", Name = "OtherItem", Open = "OpenOtherButton", Form = "OtherItemForm", Refresh = "RefreshOtherButton", Display = "Others", Find = "smith ottawa", Column = "Name" },
            new List { Tab = "TechnicianTab", Control = "technicianListUserControl1", Name = "Technician", Open = "OpenTechnicianButton", Form = "TechnicianForm", Refresh = "RefreshTechniciansButton", Display = "Technicians", Find = "smith ottawa", Column = "Name" },
        };

        /// <summary>Per list, rows A, B, C (in Id order): A matches the list's find words, B only the first, C is inactive and starts with J.</summary>
        static Dictionary<string, int[]> Seed()
        {
            using (var dc = TestApp.Db())
            {
                // Every row goes on the current site. Stock items and other items take the site's
                // first sales category (and stock items its first stock category) so their
                // category references are set.
                int site = Settings.Default.CurrentSiteId;
                int sales = dc.SalesCategories.First(p => p.SiteId == site).Id, stock = dc.StockCategories.First(p => p.SiteId == site).Id;
                // A is Anna Smith in Ottawa and matches both words of smith ottawa. B is Bob
                // Smithers in Toronto and matches only smith. C is the inactive Carl Jones, whose
                // last name starts with J for the letter bar check.
                var customers = new[] { new Customer { FirstName = "Anna", LastName = "Smith", City = "Ottawa" }, new Customer { FirstName = "Bob", LastName = "Smithers", City = "Toronto" }, new Customer { FirstName = "Carl", LastName = "Jones", City = "Ottawa", Inactive = true } };
                int? tax = dc.Sites.Single(p => p.Id == site).Setting.DefaultTaxProfileId;
                foreach (var c in customers) { c.SiteId = site; c.TaxProfileId = tax; }
                dc.Customers.InsertAllOnSubmit(customers);
                // The loop below reads customers[i].Id, so the customers must be submitted before
                // it runs; everything else goes in with the second SubmitChanges.
                dc.SubmitChanges();
                var items = new[] { new ServiceItem { Make = "Subaru", Model = "Smithfield", PlateNumber = "ABC123" }, new ServiceItem { Make = "Saab", PlateNumber = "XYZ789" }, new ServiceItem { Make = "Jeep", PlateNumber = "ABC777", Inactive = true } };
                // Order numbers 1001 to 1003 follow the A, B, C order; the Go To test reaches
                // order B through 1002.
                var orders = new[] { "1001", "1002", "1003" }.Select(n => new OrderHeader { DocumentNumber = n, DocumentDate = DateTime.Today, StatusId = (int)OrderStatus.Open, DocumentTypeId = (int)OrderDocumentType.Order, SiteId = site }).ToArray();
                // Service item i and order i are tied to customer i, so each order copies its
                // customer's full name and its service item's plate. Order 1001 gets Anna Smith
                // and ABC123, matching both words of smith abc, while 1002 gets Bob Smithers and
                // XYZ789.
                for (int i = 0; i < 3; i++)
                {
                    items[i].CustomerId = customers[i].Id;
                    items[i].SiteId = site;
                    orders[i].OrderDetailCustomer = new OrderDetailCustomer { CustomerId = customers[i].Id };
                    orders[i].CustomerName = customers[i].FirstName + " " + customers[i].LastName;
                    orders[i].ServiceItemPlate = items[i].PlateNumber;
                }
                dc.ServiceItems.InsertAllOnSubmit(items);
                dc.OrderHeaders.InsertAllOnSubmit(orders);
                var suppliers = new[] { new Supplier { Name = "Smith Parts", City = "Ottawa" }, new Supplier { Name = "Smithson Supply", City = "Toronto" }, new Supplier { Name = "Jones Tools", City = "Ottawa", Inactive = true } };
                var stockItems = new[] { new StockItem { Name = "Smith wiper", Location = "Ottawa" }, new StockItem { Name = "Smith filter", Location = "Toronto" }, new StockItem { Name = "Jones belt", Location = "Ottawa", Inactive = true } };
                var others = new[] { new OtherItem { Name = "Smith towel", Notes = "Ottawa" }, new OtherItem { Name = "Smith rag", Notes = "Toronto" }, new OtherItem { Name = "Jones disposal", Notes = "Ottawa", Inactive = true } };
                var technicians = new[] { new Technician { Name = "Sam Smith", City = "Ottawa" }, new Technician { Name = "Sid Smith", City = "Toronto" }, new Technician { Name = "Jones Lee", City = "Ottawa", Inactive = true } };
                foreach (var p in suppliers) p.SiteId = site;
                foreach (var p in stockItems) { p.SiteId = site; p.SalesCategoryId = sales; p.StockCategoryId = stock; }
                foreach (var p in others) { p.SiteId = site; p.SalesCategoryId = sales; }
                foreach (var p in technicians) p.SiteId = site;
                dc.Suppliers.InsertAllOnSubmit(suppliers);
                dc.StockItems.InsertAllOnSubmit(stockItems);
                dc.OtherItems.InsertAllOnSubmit(others);
                dc.Technicians.InsertAllOnSubmit(technicians);
                dc.SubmitChanges();
                // Keys are List.Name values, with orders under Order, and each array keeps the A,
                // B, C order the tests index into.
                return new Dictionary<string, int[]>
                {
                    { "Customer", customers.Select(p => p.Id).ToArray() }, { "ServiceItem", items.Select(p => p.Id).ToArray() },
                    { "Order", orders.Select(p => p.Id).ToArray() }, { "Supplier", suppliers.Select(p => p.Id).ToArray() },
                    { "StockItem", stockItems.Select(p => p.Id).ToArray() }, { "OtherItem", others.Select(p => p.Id).ToArray() },
                    { "Technician", technicians.Select(p => p.Id).ToArray() },
                };
            }
        }

        static MainForm Open()
        {
            // The view filter is set before the window is built; CheckList expects the order list
            // to show all three seeded orders.
            Settings.Default.ViewFilter = ViewOrderStatus.All;
            var form = new MainForm { Size = new System.Drawing.Size(1100, 700) };
            form.Show();
            // Pumps pending messages so the shown window's queued work runs before the test reads
            // its controls.
            Application.DoEvents();
            return form;
        }

        /// <summary>Runs body on the UI thread with the main window open; closes it and the windows it opened.</summary>
        static void WithMainForm(Action<MainForm> body)
        {
            Ui.Run(() =>
            {
                var form = Open();
                try
                {
                    body(form);
                }
                finally
                {
                    // Record windows are closed in finally, so a failed assertion does not leave
                    // them open for the next test. ToList copies the set first because closing a
                    // form changes Application.OpenForms while it is being enumerated.
                    foreach (var f in Application.OpenForms.Cast<Form>().Where(f => f is DataItemForm).ToList())
                        f.Close();
                    form.Close();
                }
            });
        }

        static RibbonBarWrapper Wrapper(MainForm form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        static object Get(object owner, string property)
        {
            // Reads a public property by name. If the type has no such property, GetProperty
            // returns null and the call throws, so a misspelt button or tab name fails the test.
            return owner.GetType().GetProperty(property).GetValue(owner, null);
        }

        /// <summary>A click on the ribbon button that is the wrapper's property of this name.</summary>
        static void Click(MainForm form, string button)
        {
            var control = (CommandBarControl)Get(Wrapper(form), button);
            // The button name is the assertion message, so a wrapper property that returns null
            // names itself in the failure.
            Assert.True(control != null, button);
            Ribbon.Click(form, control);
            Application.DoEvents();
        }

        static void SelectTab(MainForm form, string tab)
        {
            // Tabs are clicked by caption; the caption is read from the wrapper property whose
            // name is given.
            Ribbon.Click(form, ((RibbonTab)Get(Wrapper(form), tab)).Caption);
            Application.DoEvents();
        }

        static DataListUserControl Control(MainForm form, List list)
        {
            return TestApp.Field<DataListUserControl>(form, list.Control);
        }

        static void Wait(DataListUserControl control)
        {
            // Polls for up to 30 seconds, pumping messages every 5 ms so the list can finish
            // loading on the UI thread. The assertion fails the test if the list is still busy
            // after that.
            var end = DateTime.Now.AddSeconds(30);
            while (control.IsBusy && DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(5);
            }
            Assert.False(control.IsBusy, control.Name + " is still loading");
        }

        /// <summary>The Ids of the rows the list shows, in its order.</summary>
        static int[] Rows(DataListUserControl control)
        {
            Wait(control);
            var cache = (IList)Get(control, "Cache");
            // The virtual list view's size must equal the cache count, so the Ids read from Cache
            // are exactly the rows the user sees, in display order.
            Assert.Equal(cache.Count, TestApp.Field<ListView>(control, "listView").VirtualListSize);
            // Each cached row's Id is read by reflection, because the cache's element type differs
            // from list to list.
            return cache.Cast<object>().Select(p => (int)Get(p, "Id")).ToArray();
        }

        static int[] Selected(DataListUserControl control)
        {
            var cache = (IList)Get(control, "Cache");
            // SelectedIndices are positions in Cache. The Ids are sorted ascending, so callers
            // compare them against sorted expectations rather than the on-screen order.
            return TestApp.Field<ListView>(control, "listView").SelectedIndices.Cast<int>().Select(i => (int)Get(cache[i], "Id")).OrderBy(i => i).ToArray();
        }

        static void Raise(Control control, string method, EventArgs e)
        {
            // Finds the non-public instance method whose single parameter is exactly e's runtime
            // type. Passing a MouseEventArgs therefore finds OnMouseClick(MouseEventArgs), and an
            // EventArgs finds OnDoubleClick(EventArgs).
            control.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic, null, new[] { e.GetType() }, null).Invoke(control, new object[] { e });
            Application.DoEvents();
        }

        /// <summary>A click on a letter (or "All") of the list's letter bar.</summary>
        static void Letter(DataListUserControl control, string letter)
        {
            var bar = TestApp.Field<AlphaPanelUserControl>(control, "alphaPanelUserControl1");
            // All is index 0 and A to Z are 1 to 26, giving 27 equal rows down the bar.
            int index = letter == "All" ? 0 : letter[0] - 'A' + 1;
            // The row height is the bar's height divided by 27, and at least 1 pixel. For a
            // 540-pixel bar each row is 20 pixels, so J (index 10) is clicked at y = 20 × 10.5 =
            // 210, the middle of its row, with x at 5.
            float row = Math.Max(1f, bar.ClientSize.Height / 27f);
            Raise(bar, "OnMouseClick", new MouseEventArgs(MouseButtons.Left, 1, 5, (int)(row * (index + 0.5f)), 0));
        }

        static void SortBy(DataListUserControl control, string header)
        {
            var view = TestApp.Field<ListView>(control, "listView");
            // Uses the first column whose header text starts with the given text, and looks it up
            // again on each call.
            Raise(view, "OnColumnClick", new ColumnClickEventArgs(view.Columns.Cast<ColumnHeader>().First(c => c.Text.StartsWith(header)).Index));
        }

        static string[] Column(DataListUserControl control, string header)
        {
            var view = TestApp.Field<ListView>(control, "listView");
            int column = view.Columns.Cast<ColumnHeader>().First(c => c.Text.StartsWith(header)).Index;
            // Reads the cell text of every virtual row through view.Items, in display order, so
            // the sort checks see what the user sees.
            return Enumerable.Range(0, view.VirtualListSize).Select(i => view.Items[i].SubItems[column].Text).ToArray();
        }

        static void FindWords(MainForm form, List list, string words)
        {
            // The handler is registered before the click because the click is what shows FindForm.
            // The handler types the words and presses OK.
            Dialogs.Handle<FindForm>(f =>
            {
                TestApp.Field<TextBox>(f, "findTextBox").Text = words;
                TestApp.Field<Button>(f, "okButton").PerformClick();
            });
            Click(form, "Find" + list.Name + "Button");
        }

        static void GoTo(MainForm form, string button, string number)
        {
            // Registered before the click that shows GoToForm; it types the number and presses OK.
            // The same dialog serves both the Go To and the Open buttons.
            Dialogs.Handle<GoToForm>(f =>
            {
                TestApp.Field<TextBox>(f, "numberTextBox").Text = number;
                TestApp.Field<Button>(f, "okButton").PerformClick();
            });
            Click(form, button);
        }

        [Fact]
        public void EachTabShowsItsPanelAndTitleLoadsItsListOnceAndBindsItsShortcuts()
        {
            TestApp.BehindGate();
            var ids = Seed();
            WithMainForm(form =>
            {
                var ribbon = Wrapper(form);
                // The caption ends with the user name and product edition. On the home panel only
                // the company name comes before that tail, while each other tab puts its own
                // caption there.
                string tail = " - admin - MelriVio " + Core.Licence.ProduceEdition;
                Assert.Equal("My Company" + tail, form.Text);
                Assert.Same(TestApp.Field<Panel>(form, "homePanel"), form.ActivePanel);
                var tabs = new[] { "ServiceItemTab:servicePanel", "CustomersTab:customerPanel", "OrdersTab:orderPanel", "AppointmentsTab:appointmentsPanel",
                    "SuppliersTab:supplierPanel", "StockItemsTab:stockPanel", "OtherTab:otherPanel", "TechnicianTab:techniciansPanel", "ManagementTab:managementPanel" };
                // Each entry is a wrapper tab property and a panel field, split at the colon.
                // Selecting the tab must make that panel active and change the title.
                foreach (var tab in tabs.Select(t => t.Split(':')))
                {
                    // The administrator's role shows every tab (the wrapper creates a tab when it is first read).
                    Assert.NotNull(TestApp.Field<RibbonTab>(ribbon, "_" + char.ToLower(tab[0][0]) + tab[0].Substring(1)));
                    SelectTab(form, tab[0]);
                    Assert.Same(TestApp.Field<Panel>(form, tab[1]), form.ActivePanel);
                    Assert.Equal(((RibbonTab)Get(ribbon, tab[0])).Caption + tail, form.Text);
                }
                var customers = Control(form, EntityLists[0]);
                SelectTab(form, "CustomersTab");
                // C is inactive, so only A and B show. The exact match also requires that the site
                // has no other customers.
                Assert.Equal(ids["Customer"].Take(2), Rows(customers));
                using (var dc = TestApp.Db())
                {
                    // A customer added behind the window's back must not appear after leaving the
                    // tab and returning to it, because the list loads once and not on each
                    // selection.
                    dc.Customers.InsertOnSubmit(new Customer { SiteId = Settings.Default.CurrentSiteId, LastName = "Later" });
                    dc.SubmitChanges();
                }
                SelectTab(form, "HomeTab");
                SelectTab(form, "CustomersTab");
                Assert.Equal(2, Rows(customers).Length);
                // Ctrl+F is the Customers tab's Find now, and F5 its Refresh.
                Dialogs.Answer(DialogResult.Cancel);
                Raise(form, "OnKeyDown", new KeyEventArgs(Keys.Control | Keys.F));
                // Dialogs.Shown records each dialog with its type before the colon; exactly one
                // FindForm must have appeared.
                Assert.Equal(new[] { "FindForm" }, Dialogs.Shown.Select(p => p.Split(':')[0]));
                Raise(form, "OnKeyDown", new KeyEventArgs(Keys.F5));
                // F5 reloads the list, which now includes the Later customer, giving 3 rows.
                Assert.Equal(3, Rows(customers).Length);
            });
        }

        /// <summary>Find, Clear Find, Active/Inactive/All, the letter bar, a sort both ways, Refresh and Select All/None/Invert.</summary>
        static void CheckList(MainForm form, List list, int[] ids)
        {
            // a, b and c are the list's seeded A, B and C rows.
            int a = ids[0], b = ids[1], c = ids[2];
            SelectTab(form, list.Tab);
            var control = Control(form, list);
            // Rows the site had before (from provisioning) are left out of the comparisons.
            Func<int[], int[]> mine = rows => rows.Where(ids.Contains).OrderBy(i => i).ToArray();
            // Without Display buttons every seeded row is expected; with them the inactive C is
            // hidden by default.
            var shown = list.Display == null ? ids : new[] { a, b };
            Assert.Equal(shown, mine(Rows(control)));
            FindWords(form, list, list.Find);
            // After the find the list must hold A and nothing else, so no row from provisioning
            // may match the words either.
            Assert.Equal(new[] { a }, Rows(control));
            Click(form, "ClearFind" + list.Name + "Button");
            Assert.Equal(shown, mine(Rows(control)));
            if (list.Display != null)
            {
                // Show Inactive lists only inactive rows, so among the seeded ones only C remains,
                // and its button must stay checked.
                Click(form, "Display" + list.Display + "ShowInactiveButton");
                Assert.Equal(new[] { c }, mine(Rows(control)));
                Assert.True(((CommandBarButton)Get(Wrapper(form), "Display" + list.Display + "ShowInactiveButton")).Checked);
                Click(form, "Display" + list.Display + "ShowAllButton");
                Assert.Equal(ids, mine(Rows(control)));
            }
            // Only C starts with J. The whole list is compared here, so no other row may start
            // with J.
            Letter(control, "J");
            Assert.Equal(new[] { c }, Rows(control));
            Letter(control, "All");
            // loaded is the full list in its current order, and Refresh must give back the same
            // order.
            var loaded = Rows(control);
            Assert.Equal(ids, mine(loaded));
            SortBy(control, list.Column);
            var texts = Column(control, list.Column);
            // The first header click sorts ascending by the current culture, and the second
            // reverses that order.
            Assert.Equal(texts.OrderBy(t => t, StringComparer.CurrentCulture), texts);
            SortBy(control, list.Column);
            Assert.Equal(texts.AsEnumerable().Reverse(), Column(control, list.Column));
            // Refresh after sorting must keep both the rows and their sorted order.
            Click(form, list.Refresh);
            Assert.Equal(loaded, Rows(control));
            Click(form, "SelectAll" + list.Name + "Button");
            Assert.Equal(loaded.OrderBy(i => i), Selected(control));
            Click(form, "SelectNone" + list.Name + "Button");
            Assert.Empty(Selected(control));
            // B is selected by its position in loaded; inverting then selects every other loaded
            // row.
            TestApp.Field<ListView>(control, "listView").SelectedIndices.Add(Array.IndexOf(loaded, b));
            Click(form, "SelectInverted" + list.Name + "Button");
            Assert.Equal(loaded.Where(i => i != b).OrderBy(i => i), Selected(control));
        }

        [Theory]
        [InlineData("Entity")]
        [InlineData("Order")]
        [InlineData("ServiceItem")]
        [InlineData("Supplier")]
        public void ListsFindFilterSortRefreshAndSelect(string kind)
        {
            TestApp.BehindGate();
            var ids = Seed();
            // Entity runs the four lists of EntityLists in one window; any other kind picks the
            // single list with that Name.
            var lists = kind == "Entity" ? EntityLists : new[] { new[] { Orders, ServiceItems, Suppliers }.Single(p => p.Name == kind) };
            WithMainForm(form =>
            {
                foreach (var list in lists)
                    CheckList(form, list, ids[list.Name]);
            });
        }

        [Fact]
        public void ListsLoadEveryRowInPages()
        {
            TestApp.BehindGate();
            int site = Settings.Default.CurrentSiteId;
            using (var dc = TestApp.Db())
            {
                // More rows than one page: 256 for customers, service items and suppliers, 64 for orders.
                var customers = Enumerable.Range(0, 300).Select(i => new Customer { SiteId = site, LastName = "C" + i }).ToList();
                dc.Customers.InsertAllOnSubmit(customers);
                dc.Suppliers.InsertAllOnSubmit(Enumerable.Range(0, 300).Select(i => new Supplier { SiteId = site, Name = "S" + i }));
                // Customers are submitted first because the service items and orders below read
                // their Ids.
                dc.SubmitChanges();
                dc.ServiceItems.InsertAllOnSubmit(customers.Select(c => new ServiceItem { SiteId = site, CustomerId = c.Id, Make = "M" }));
                // 70 orders, one for each of the first 70 customers, are numbered N plus the
                // customer Id.
                dc.OrderHeaders.InsertAllOnSubmit(customers.Take(70).Select(c => new OrderHeader { SiteId = site, DocumentNumber = "N" + c.Id, DocumentDate = DateTime.Today,
                    StatusId = (int)OrderStatus.Open, DocumentTypeId = (int)OrderDocumentType.Order, OrderDetailCustomer = new OrderDetailCustomer { CustomerId = c.Id } }));
                dc.SubmitChanges();
            }
            WithMainForm(form =>
            {
                foreach (var list in new[] { EntityLists[0], ServiceItems, Suppliers, Orders })
                {
                    SelectTab(form, list.Tab);
                    var rows = Rows(Control(form, list));
                    using (var dc = TestApp.Db())
                    {
                        // The expected Ids come straight from the tables: every order, service
                        // item and customer on the site, and only active suppliers. Both sides are
                        // sorted, so only the set of rows is compared and not the list's order.
                        var table = list == Orders ? dc.OrderHeaders.Where(p => p.SiteId == site).Select(p => p.Id) : list == Suppliers ? dc.Suppliers.Where(p => p.SiteId == site && !p.Inactive).Select(p => p.Id)
                            : list == ServiceItems ? dc.ServiceItems.Where(p => p.SiteId == site).Select(p => p.Id) : dc.Customers.Where(p => p.SiteId == site).Select(p => p.Id);
                        Assert.Equal(table.OrderBy(i => i), rows.OrderBy(i => i));
                    }
                }
            });
        }

        [Fact]
        public void GoToSelectsARowByNumberAndOpenWithNothingSelectedOpensTheRecord()
        {
            TestApp.BehindGate();
            var ids = Seed();
            WithMainForm(form =>
            {
                foreach (var list in new[] { Orders, ServiceItems, Suppliers }.Concat(EntityLists))
                {
                    SelectTab(form, list.Tab);
                    var control = Control(form, list);
                    // Waits for the list to load before Go To searches it.
                    Rows(control);
                    int b = ids[list.Name][1];
                    // Orders go by document number ("1002"), the others by Id.
                    string number = list == Orders ? "1002" : b.ToString();
                    GoTo(form, "GoTo" + list.Name + "Button", number);
                    Assert.Equal(new[] { b }, Selected(control));
                    // A number that matches no seeded row leaves the selection on B.
                    GoTo(form, "GoTo" + list.Name + "Button", "999");
                    Assert.Equal(new[] { b }, Selected(control));
                    // With nothing selected, the Open button asks for a number through GoToForm.
                    // It must open record B in a window whose type name is list.Form.
                    Click(form, "SelectNone" + list.Name + "Button");
                    GoTo(form, list.Open, number);
                    var opened = Application.OpenForms.OfType<DataItemForm>().Last();
                    Assert.Equal(list.Form, opened.GetType().Name);
                    Assert.Equal(b, opened.Id);
                    opened.Close();
                }
                // No message box may have been recorded during any of the lists.
                Assert.Empty(Dialogs.Messages);
            });
        }

        [Fact]
        public void TheHomeSearchBoxFindsEveryKindOfRecordAndOpensEach()
        {
            TestApp.BehindGate();
            var ids = Seed();
            var found = new List<string>();
            var opened = new List<string>();
            WithMainForm(form =>
            {
                var ribbon = Wrapper(form);
                // The search text is typed into the home combo before the combo is clicked.
                ribbon.HomeSearchComboBox.Text = "smith";
                // In the search window the handler waits for the results and then opens each
                // result in turn, by double-click on even rows and by Return on odd rows. It
                // records each result and the window it opened, then closes that window.
                Dialogs.Handle<GlobalSearchForm>(f =>
                {
                    var search = TestApp.Field<GlobalSearchUserControl>(f, "globalSearchUserControl1");
                    Wait(search);
                    var view = TestApp.Field<ListView>(search, "listView");
                    for (int i = 0; i < search.Cache.Count; i++)
                    {
                        var result = search.Cache[i];
                        found.Add(result.EntityType.Name + " " + result.Id);
                        view.SelectedIndices.Clear();
                        view.SelectedIndices.Add(i);
                        if (i % 2 == 0) Raise(view, "OnDoubleClick", EventArgs.Empty);
                        else Raise(view, "OnKeyDown", new KeyEventArgs(Keys.Return));
                        // The newest record window is taken as the one this row opened.
                        var window = Application.OpenForms.OfType<DataItemForm>().Last();
                        opened.Add(window.GetType().Name + " " + window.Id);
                        window.Close();
                    }
                    f.Close();
                });
                Ribbon.Click(form, ribbon.HomeSearchComboBox);
                Assert.True(ribbon.HomeSearchComboBox.FindItem("smith") > 0);
            });
            // Maps a type name and seeded position to the expected result text; OrderHeader
            // results use the Order key of Seed.
            Func<string, int, string> row = (type, i) => type + " " + ids[type == "OrderHeader" ? "Order" : type][i];
            // smith must find A and B of customers, suppliers, stock items, other items and
            // orders. It must find only A of the service items and no technicians.
            var expected = new[] { "Customer", "Supplier", "StockItem", "OtherItem", "OrderHeader" }.SelectMany(t => new[] { row(t, 0), row(t, 1) })
                .Concat(new[] { row("ServiceItem", 0) }).OrderBy(p => p);
            Assert.Equal(expected, found.OrderBy(p => p));
            // Each opened window must match its result in the same order. OrderHeader 12 becomes
            // Order 12 and then OrderForm 12, and Customer 5 becomes CustomerForm 5.
            Assert.Equal(found.Select(p => p.Replace("OrderHeader", "Order") .Replace(" ", "Form ")), opened);
        }

        [Fact]
        public void NewInteractionStartsAnEstimateForTheChosenCustomerAndServiceItem()
        {
            TestApp.BehindGate();
            var ids = Seed();
            WithMainForm(form =>
            {
                // The wizard steps are: find smith, which must list customers A and B only; choose
                // A; choose service item A; choose Estimate; then finish.
                Dialogs.Handle<NewInteractionWizardForm>(f =>
                {
                    TestApp.Field<TextBox>(f, "findTextBox").Text = "smith";
                    TestApp.Field<Button>(f, "findButton").PerformClick();
                    var customers = TestApp.Field<ListBox>(f, "customerListBox");
                    Assert.Equal(new[] { ids["Customer"][0], ids["Customer"][1] }, customers.Items.Cast<Customer>().Select(p => p.Id));
                    customers.SelectedIndex = 0;
                    TestApp.Field<Button>(f, "nextButton").PerformClick();
                    var items = TestApp.Field<ListBox>(f, "serviceItemListBox");
                    items.SelectedValue = ids["ServiceItem"][0];
                    TestApp.Field<Button>(f, "nextButton").PerformClick();
                    TestApp.Field<RadioButton>(f, "estimateRadioButton").Checked = true;
                    TestApp.Field<Button>(f, "nextButton").PerformClick();
                });
                Click(form, "HomeNewInteractionButton");
                // Exactly one order window must be open, and its header carries the chosen
                // customer, the chosen service item and the Estimate type.
                var order = Application.OpenForms.OfType<OrderForm>().Single();
                var header = TestApp.Field<OrderUserControl>(order, "dataItemUserControl").OrderHeader;
                Assert.Equal(ids["Customer"][0], header.OrderDetailCustomer.CustomerId);
                Assert.Equal(ids["ServiceItem"][0], header.OrderDetailServiceItem.ServiceItemId);
                Assert.Equal(OrderDocumentType.Estimate, header.DocumentType);
            });
            // The wizard is the only dialog shown during the test.
            Assert.Equal(new[] { "NewInteractionWizardForm" }, Dialogs.Shown.Select(p => p.Split(':')[0]));
        }

        [Fact]
        public void AUserRoleGetsNoManagementTabAndOnlyThePermittedButtons()
        {
            TestApp.BehindGate();
            using (var dc = TestApp.Db())
            {
                var user = dc.Users.Single();
                // The single user's role becomes the site's User role before the window opens.
                user.Role = dc.Roles.Single(p => p.Name == Role.User && p.SiteId == Settings.Default.CurrentSiteId);
                dc.SubmitChanges();
            }
            // Core's private static authenticatedUser is set to null on the UI thread before the
            // window is built.
            Ui.Run(() => typeof(Core).GetField("authenticatedUser", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, null));
            WithMainForm(form =>
            {
                var ribbon = Wrapper(form);
                // Fields are read directly rather than through the wrapper properties, so a null
                // field means the tab or button was never created.
                Assert.Null(TestApp.Field<RibbonTab>(ribbon, "_managementTab"));
                Assert.NotNull(TestApp.Field<RibbonTab>(ribbon, "_customersTab"));
                Assert.True(TestApp.Field<CommandBarControl>(ribbon, "_newCustomerButton").Enabled);
                foreach (var name in new[] { "_deleteCustomerButton", "_newSupplierButton", "_newStockItemButton", "_deleteTechnicianButton" })
                {
                    var button = TestApp.Field<CommandBarControl>(ribbon, name);
                    // A listed button passes if it was never created or is disabled.
                    Assert.True(button == null || !button.Enabled, name);
                }
            });
        }
    }
}
