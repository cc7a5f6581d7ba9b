/*
 * Drives each report the way a user reaches it and checks the tables the viewer ends up holding.
 * Each test first stores its own records through the New… and Charge helpers. Each helper inserts
 * one entity in a short-lived data context and returns it, so its Id can link the next record.
 * FromRibbon or FromWindow then opens a window on the UI thread and clicks the report button, and
 * Run fills the single open ReportForm's parameter panel, presses Show Report and reads the grids
 * through Shown. Rows and Col pick the first shown table that has a given column.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Reporting;
using XtremeCommandBars;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Reports as a user opens them: ribbon button or window → ReportForm → Show Report → the viewer's grids.</summary>
    public class ReportTests
    {
        /// <summary>
        /// Read from the saved settings in the constructor, after TestApp.BehindGate has run; every
        /// helper stamps it on the rows it stores.
        /// </summary>
        int siteId;
        /// <summary>
        /// Run sets this to the report of the ReportForm it reads, so a test can still inspect the
        /// report object after the form has closed. Because it is static, it holds whichever report
        /// ran last.
        /// </summary>
        static ReportBase shownReport;

        public ReportTests()
        {
            TestApp.BehindGate();
            siteId = Properties.Settings.Default.CurrentSiteId;
        }

        /// <summary>
        /// Inserts the entity in its own data context and submits at once. The same object is
        /// returned, and callers read its Id straight away to link further rows, as NewOrder does
        /// with its two detail rows.
        /// </summary>
        T Add<T>(T entity) where T : class
        {
            using (var dc = TestApp.Db())
            {
                dc.GetTable<T>().InsertOnSubmit(entity);
                dc.SubmitChanges();
            }
            return entity;
        }

        /// <summary>The site's labour code, which every stored labour line names.</summary>
        int LabourCode()
        {
            // First throws if the site has no labour item, so every test that stores a labour line
            // needs the site to come with one.
            using (var dc = TestApp.Db())
                return dc.LabourItems.First(p => p.SiteId == siteId).Id;
        }

        Customer NewCustomer(string last, Action<Customer> set = null)
        {
            // Only the last name varies between customers, and tests find rows and list entries by
            // it, so each test gives its customers distinct last names.
            var c = new Customer { SiteId = siteId, FirstName = "Ann", LastName = last };
            // The override runs before the insert, so whatever set changes is what gets stored.
            if (set != null) set(c);
            return Add(c);
        }

        ServiceItem NewItem(Customer c, Action<ServiceItem> set = null)
        {
            // The plate is "P" followed by the customer's Id, so items of different customers get
            // different plates unless set replaces it.
            var i = new ServiceItem { SiteId = siteId, CustomerId = c.Id, Make = "Ford", Model = "F150", ModelYear = 2010, PlateNumber = "P" + c.Id };
            if (set != null) set(i);
            return Add(i);
        }

        OrderHeader NewOrder(Customer c, ServiceItem i, Action<OrderHeader> set = null)
        {
            // By default this is an open order dated today at 9:00. The customer and service-item
            // detail rows are inserted while the header is built, because the header stores their
            // Ids.
            var o = new OrderHeader
            {
                SiteId = siteId, CustomerName = c.LastName, DocumentDate = DateTime.Today.AddHours(9), StatusId = (int)OrderStatus.Open, DocumentTypeId = (int)OrderDocumentType.Order,
                OrderDetailCustomerId = Add(new OrderDetailCustomer { CustomerId = c.Id }).Id,
                OrderDetailServiceItemId = Add(new OrderDetailServiceItem { ServiceItemId = i.Id, Counter = 1000 }).Id
            };
            // Tests use this to change status, type, date or document number before the header is
            // stored.
            if (set != null) set(o);
            return Add(o);
        }

        SalesCategory NewCategory(string name)
        {
            return Add(new SalesCategory { SiteId = siteId, Name = name });
        }

        StockItem NewStock(string name, SalesCategory cat, decimal price, Action<StockItem> set = null)
        {
            int stockCategory;
            // Takes the site's first stock category by name; First throws when the site has none.
            using (var dc = TestApp.Db()) stockCategory = dc.StockCategories.Where(p => p.SiteId == siteId).OrderBy(p => p.Name).First().Id;
            // InternalCodeNumber is the first two characters of the name, so a name shorter than
            // two characters throws. Cost is half the price, so a price of 150 gives a cost of 75,
            // which the gross margin test checks.
            var s = new StockItem { SiteId = siteId, Name = name, InternalCodeNumber = name.Substring(0, 2), SalesCategoryId = cat.Id, StockCategoryId = stockCategory, SellingPrice1 = price, OurCost = price / 2 };
            if (set != null) set(s);
            return Add(s);
        }

        TransactionArHeader Charge(Customer c, decimal amount, DateTime day, Action<TransactionArHeader> set = null)
        {
            // The charge is dated at noon on the given day with its whole amount still owing. Set
            // can lower CurrentBalance, as the outstanding charge test does, or link an order.
            var t = new TransactionArHeader
            {
                SiteId = siteId, CustomerId = c.Id, Amount = amount, CurrentBalance = amount, TransactionDate = day.Date.AddHours(12),
                TransactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Charge), PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Charge)
            };
            if (set != null) set(t);
            return Add(t);
        }

        /// <summary>The data tables the viewer shows (not its page of text objects and parameters).</summary>
        static List<DataTable> Shown(ReportForm form)
        {
            // The viewer must hold exactly one tab control. Each tab page's first control is taken
            // to be a grid whose data source is a DataTable.
            var tabs = form.Viewer.Controls.OfType<TabControl>().Single();
            // A table with exactly two columns whose second is named Value is dropped as the
            // parameter page. Every other table is kept, in tab order.
            return tabs.TabPages.Cast<TabPage>().Select(p => (DataTable)((DataGridView)p.Controls[0]).DataSource)
                .Where(t => t.Columns.Count != 2 || t.Columns[1].ColumnName != "Value").ToList();
        }

        /// <summary>
        /// In the main window: selects the tab, clicks the report button, lets fill set the parameter panel, clicks Show
        /// Report (when there is a panel) and returns what the viewer shows.
        /// </summary>
        static List<DataTable> FromRibbon(string tab, Func<RibbonBarWrapper, CommandBarControl> button, Action<Control> fill = null, string selectCustomer = null)
        {
            // Assigned inside the UI-thread callback and returned once Ui.Run comes back.
            List<DataTable> shown = null;
            Ui.Run(() =>
            {
                var main = new MainForm();
                main.Show();
                // Lets the window finish showing and loading before the ribbon is clicked.
                Application.DoEvents();
                try
                {
                    Ribbon.Click(main, tab);
                    // The customer is picked after the tab click and before the report button, so
                    // the report opens on that selection.
                    if (selectCustomer != null) SelectCustomer(main, selectCustomer);
                    Ribbon.Click(main, button(TestApp.Field<RibbonBarWrapper>(main, "ribbonBar")));
                    shown = Run(fill);
                }
                finally
                {
                    // Closing in finally stops a failed click or lookup from leaving the main
                    // window open for the next test.
                    main.Close();
                }
            });
            return shown;
        }

        /// <summary>Selects the customer of that last name in the main window's customer list, once it has loaded.</summary>
        static void SelectCustomer(MainForm main, string last)
        {
            var list = TestApp.Field<CustomerListUserControl>(main, "customerListUserControl1");
            // Pumps messages for up to 20 seconds, until the list is idle and its cache holds
            // every row. After the deadline it goes on with whatever has loaded.
            for (var until = DateTime.Now.AddSeconds(20); (list.IsBusy || list.Cache.Count < list.TotalRows) && DateTime.Now < until; )
                Application.DoEvents();
            // The customer's position in the cache is used as the list view index. A last name
            // missing from the cache gives -1.
            TestApp.Field<ListView>(list, "listView").SelectedIndices.Add(list.Cache.FindIndex(c => c.LastName == last));
        }

        /// <summary>The same from a record's window (customer, stock item, service item) opened on the record.</summary>
        static List<DataTable> FromWindow(Func<DataItemForm> create, int id, Func<RibbonBarWrapper, CommandBarControl> button, Action<Control> fill = null)
        {
            List<DataTable> shown = null;
            Ui.Run(() =>
            {
                var form = create();
                // Id is set before Show, so the window opens on that record.
                form.Id = id;
                form.Show();
                Application.DoEvents();
                try
                {
                    Ribbon.Click(form, button(TestApp.Field<RibbonBarWrapper>(form, "ribbonBar")));
                    shown = Run(fill);
                }
                finally
                {
                    form.Close();
                }
            });
            return shown;
        }

        /// <summary>The ReportForm just opened: fill its panel, run it, read the viewer, close it.</summary>
        static List<DataTable> Run(Action<Control> fill)
        {
            // Single needs exactly one ReportForm to be open; one left open by an earlier run
            // makes this throw.
            var form = Application.OpenForms.OfType<ReportForm>().Single();
            shownReport = form.Report;
            try
            {
                var panel = form.Report.ParameterControl;
                // A report without a parameter panel is read as it opened, with nothing filled and
                // no button pressed.
                if (panel != null)
                {
                    if (fill != null) fill(panel);
                    // The form's only flow panel holds a single button, Show Report, and
                    // PerformClick runs it as a user's click would.
                    form.Controls.OfType<FlowLayoutPanel>().Single().Controls.OfType<Button>().Single().PerformClick();
                }
                return Shown(form);
            }
            finally
            {
                // Closed only after Shown has built the list of tables, which the caller then
                // reads.
                form.Close();
            }
        }

        static void Pick(Control panel, string name, object value)
        {
            // Find searches nested controls too, and the first match is used. A name that is not
            // found throws on the index.
            var c = panel.Controls.Find(name, true)[0];
            // A date picker is given a DateTime. Any other control is cast to a combo box and
            // given an index, so value must be an int there.
            if (c is DateTimePicker) ((DateTimePicker)c).Value = (DateTime)value;
            else ((ComboBox)c).SelectedIndex = (int)value;
        }

        /// <summary>Picks the sales category of that name in the panel's list.</summary>
        static void PickCategory(Control panel, string name)
        {
            var combo = (ComboBox)panel.Controls.Find("SalesCategoryComboBox", true)[0];
            // The items are SalesCategory objects; a name that is not listed gives index -1.
            combo.SelectedIndex = combo.Items.Cast<SalesCategory>().ToList().FindIndex(c => c.Name == name);
        }

        /// <summary>The rows of the first table shown that has the column.</summary>
        static DataRow[] Rows(List<DataTable> shown, string column)
        {
            // First throws when no shown table has the column, and later tables that also have it
            // are ignored.
            return shown.First(t => t.Columns.Contains(column)).Rows.Cast<DataRow>().ToArray();
        }

        static object[] Col(List<DataTable> shown, string column)
        {
            // Values come in the table's row order, so exact-sequence assertions rest on the
            // report's own sort.
            return Rows(shown, column).Select(r => r[column]).ToArray();
        }

        [Fact]
        public void CustomerStatementAndChargeListsShowTheirCustomers()
        {
            NewCustomer("Zed", c => c.AllowCharge = true);
            NewCustomer("Abe", c => c.SendStatement = true);
            // Index 1 of the order-by list is the choice these tests use for name order, which
            // puts Abe before Zed.
            Action<Control> byName = p => Pick(p, "OrderByComboBox", 1);
            // The full list has both customers. The statement list has only the customer who gets
            // statements, and the charge list has only the one allowed to charge.
            Assert.Equal(new object[] { "Abe", "Zed" }, Col(FromRibbon("Customers", r => r.CustomerListReportButton, byName), "LastName"));
            Assert.Equal(new object[] { "Abe" }, Col(FromRibbon("Customers", r => r.CustomerStatementReportButton, byName), "LastName"));
            Assert.Equal(new object[] { "Zed" }, Col(FromRibbon("Customers", r => r.CustomerChargesReportButton, byName), "LastName"));
        }

        [Fact]
        public void AgedListAgesTheBalanceAsAtTheMonthEnd()
        {
            var c = NewCustomer("Aged");
            var asAt = new DateTime(2026, 3, 31);
            // The charges fall 45 and 5 days before the month end. Aged from that end, the 100
            // falls in the thirty bucket and the 20 in the zero bucket, for a balance of 120.
            Charge(c, 100m, asAt.AddDays(-45));
            Charge(c, 20m, asAt.AddDays(-5));
            // The picked day is earlier in the same month, yet the 20 dated after it still counts,
            // because the ageing runs to the month end.
            var row = Rows(FromRibbon("Customers", r => r.CustomerAgedListReportButton, p => Pick(p, "AsAtDateTimePicker", new DateTime(2026, 3, 10))), "Balance").Single();
            Assert.Equal(new object[] { "Aged, Ann", 20.0, 100.0, 120.0 }, new[] { row["Name"], Convert.ToDouble(row["Zero"]), Convert.ToDouble(row["Thirty"]), Convert.ToDouble(row["Balance"]) });
        }

        [Fact]
        public void AccountHistoryOfTheOpenCustomerHasBalanceForwardAndCharges()
        {
            var c = NewCustomer("History");
            // With a range of the last ten days, the 100 charged 30 days ago comes before the
            // range and shows as the balance-forward row; the 40 from two days ago is a plain
            // charge row.
            Charge(c, 100m, DateTime.Today.AddDays(-30));
            Charge(c, 40m, DateTime.Today.AddDays(-2));
            var shown = FromWindow(() => new CustomerForm(), c.Id, r => r.CustomerAccountHistoryReportButton, p =>
            {
                Pick(p, "StartDateTimePicker", DateTime.Today.AddDays(-10));
                Pick(p, "EndDateTimePicker", DateTime.Today);
            });
            Assert.Equal(new object[] { "BF", "AR" }, Col(shown, "TransactionCode"));
            Assert.Equal(new[] { 100.0, 40.0 }, Col(shown, "Amount").Select(Convert.ToDouble));
            // Same report from the ribbon, with the customer picked in the main list; only the
            // start date is set there.
            var selected = FromRibbon("Customers", r => r.CustomerAccountHistoryReportButton, p => Pick(p, "StartDateTimePicker", DateTime.Today.AddDays(-10)), "History");
            Assert.Equal(new object[] { "BF", "AR" }, Col(selected, "TransactionCode"));
        }

        [Fact]
        public void StatementsForAllAndForTheOpenCustomerShowTheirCharges()
        {
            var a = NewCustomer("Stated", c => c.SendStatement = true);
            var b = NewCustomer("Other", c => c.SendStatement = true);
            // This customer gets no statement and has no charge, so it adds no rows.
            NewCustomer("NoStatement");
            // Each charge is tied to an order of its own customer, with its own service item.
            Charge(a, 80m, new DateTime(2026, 3, 5), t => t.OrderHeaderId = NewOrder(a, NewItem(a)).Id);
            Charge(b, 30m, new DateTime(2026, 3, 6), t => t.OrderHeaderId = NewOrder(b, NewItem(b)).Id);
            Action<Control> march = p => Pick(p, "AsAtDateTimePicker", new DateTime(2026, 3, 15));
            var all = FromRibbon("Customers", r => r.AllCustomerAccountStatementsReportButton, march);
            // Sorted descending so the check does not depend on the order the customers come out
            // in.
            Assert.Equal(new[] { 80.0, 30.0 }, Col(all, "Amount").Select(Convert.ToDouble).OrderByDescending(v => v));
            // From the customer window only the open customer's 80 appears.
            var one = FromWindow(() => new CustomerForm(), a.Id, r => r.SelectedCustomerAccountStatementsReportButton, march);
            Assert.Equal(new[] { 80.0 }, Col(one, "Amount").Select(Convert.ToDouble));
            // From the ribbon, the customer picked in the list decides whose charge appears.
            var selected = FromRibbon("Customers", r => r.SelectedCustomerAccountStatementsReportButton, march, "Other");
            Assert.Equal(new[] { 30.0 }, Col(selected, "Amount").Select(Convert.ToDouble));
        }

        [Fact]
        public void CreditShowsTheChargesUsedAgainstTheLimit()
        {
            // The two charges add up against the 500 limit: credit used is 40 + 30 = 70.
            var c = NewCustomer("Credit", x => { x.AllowCharge = true; x.MaxBalance = 500m; });
            Charge(c, 40m, DateTime.Today);
            Charge(c, 30m, DateTime.Today);
            var row = Rows(FromRibbon("Customers", r => r.CustomerCreditReportButton), "CreditUsed").Single();
            Assert.Equal(new object[] { "Credit", 70.0 }, new[] { row["LastName"], Convert.ToDouble(row["CreditUsed"]) });
        }

        [Fact]
        public void OutstandingChargeListShowsChargesWithABalance()
        {
            var c = NewCustomer("Owing");
            // 80 charged with 50 still owing, then 60 charged and fully paid; only the first keeps
            // a balance, so only INV-7 is listed.
            Charge(c, 80m, DateTime.Today.AddDays(-20), t => { t.OrderHeaderId = NewOrder(c, NewItem(c), o => o.DocumentNumber = "INV-7").Id; t.CurrentBalance = 50m; });
            Charge(c, 60m, DateTime.Today, t => { t.OrderHeaderId = NewOrder(c, NewItem(c), o => o.DocumentNumber = "INV-8").Id; t.CurrentBalance = 0m; });
            var row = Rows(FromRibbon("Customers", r => r.CustomerOutstandingChargeListButton), "CurrentBalance").Single();
            Assert.Equal(new object[] { "INV-7", 50.0 }, new[] { row["DocumentNumber"], Convert.ToDouble(row["CurrentBalance"]) });
        }

        [Fact]
        public void SupplierListShowsActiveSuppliersAndGoesToThePrinterWhenTheSiteSaysSo()
        {
            Add(new Supplier { SiteId = siteId, Name = "Zulu Parts" });
            Add(new Supplier { SiteId = siteId, Name = "Alpha Parts" });
            Add(new Supplier { SiteId = siteId, Name = "Closed Parts", Inactive = true });
            // Changed on the UI thread, on the site object the program holds.
            Ui.Run(() => Program.CurrentSite.Setting.SendToPrinter = true);
            var printed = new System.IO.DirectoryInfo(System.IO.Path.Combine(System.IO.Path.GetTempPath(), "CrystalDecisions", "Printed"));
            // Set one second back so that a print file written within the same second still passes
            // the time filter.
            var start = DateTime.UtcNow.AddSeconds(-1);
            var shown = FromRibbon("Suppliers", r => r.SupplierListReportButton, p => Pick(p, "OrderByComboBox", 1));
            // Only names ending in " Parts" are compared, which keeps this test's suppliers; the
            // inactive one must be absent and the rest in name order.
            Assert.Equal(new object[] { "Alpha Parts", "Zulu Parts" }, Col(shown, "Name").Where(n => ((string)n).EndsWith(" Parts")));
            // The printed output is searched among the files written since start, for the name of
            // an active supplier.
            Assert.Contains(printed.GetFiles().Where(f => f.LastWriteTimeUtc >= start), f => System.IO.File.ReadAllText(f.FullName).Contains("Zulu Parts"));
        }

        [Fact]
        public void PriceBookGrossMarginAndLocationListShowTheActiveStock()
        {
            var tyres = NewCategory("Tyres");
            NewStock("Winter tyre", tyres, 150m, s => s.Location = "A1");
            NewStock("Belt", tyres, 40m, s => s.Location = "B2");
            // The inactive item stays out of the price book and gross margin lists, and its
            // location stays out of the location list.
            NewStock("Old tyre", tyres, 10m, s => { s.Inactive = true; s.Location = "C3"; });
            // Both lists are limited to the test's category and sorted by name.
            Action<Control> byName = p => { PickCategory(p, "Tyres"); Pick(p, "OrderByComboBox", 1); };
            var book = FromRibbon("Stock", r => r.StockPriceBookReportButton, byName);
            Assert.Equal(new object[] { "Belt", "Winter tyre" }, Col(book, "Name"));
            Assert.Equal(new[] { 40.0, 150.0 }, Col(book, "SellingPrice1").Select(Convert.ToDouble));
            // Costs come from NewStock's half-price rule: 40 gives 20 and 150 gives 75.
            Assert.Equal(new[] { 20.0, 75.0 }, Col(FromRibbon("Stock", r => r.StockGrossMarginReportButton, byName), "OurCost").Select(Convert.ToDouble));
            // No panel fill here, so the values are sorted before they are compared.
            Assert.Equal(new object[] { "A1", "B2" }, Col(FromRibbon("Stock", r => r.StockLocationListReportButton), "Location").OrderBy(v => v));
        }

        [Fact]
        public void SalesHistoryByCategoryAndForTheOpenStockItemCountUnitsPerMonth()
        {
            var parts = NewCategory("Hoses and belts");
            var belt = NewStock("Belt", parts, 40m);
            var hose = NewStock("Hose", parts, 30m);
            var c = NewCustomer("Buyer");
            // Each tuple is a stock item, an invoice month and the units sold: belt 2 in March,
            // belt 4 in July, hose 5 in March.
            foreach (var sale in new[] { Tuple.Create(belt, 3, 2.0), Tuple.Create(belt, 7, 4.0), Tuple.Create(hose, 3, 5.0) })
            {
                // Each sale is an invoice dated the 10th of its month, on its own order.
                var o = NewOrder(c, NewItem(c), x => { x.DocumentDate = new DateTime(2025, sale.Item2, 10); x.DocumentTypeId = (int)OrderDocumentType.Invoice; });
                Add(new OrderDetailStockItem { OrderHeaderId = o.Id, StockItemId = sale.Item1.Id, SalesCategoryId = parts.Id, Description = sale.Item1.Name, Units = sale.Item3 });
            }
            // This button is found by its caption on the ribbon's command bar rather than through
            // a named property.
            var byCategory = Rows(FromRibbon("Stock", r => Ribbon.Find(TestApp.Field<CommandBars>(r, "CommandBar"), "Sales History By Category"), p => PickCategory(p, "Hoses and belts")), "P3");
            // The category totals add both items: March is 2 + 5 = 7, and July is 4.
            Assert.Equal(new[] { 7.0, 4.0 }, new[] { byCategory.Sum(r => Convert.ToDouble(r["P3"])), byCategory.Sum(r => Convert.ToDouble(r["P7"])) });
            // The stock item window reports the belt alone, giving 2 in March and 4 in July.
            var item = Rows(FromWindow(() => new StockItemForm(), belt.Id, r => r.StockSalesHistoryReportButton, p => PickCategory(p, "Hoses and belts")), "P3").Single();
            Assert.Equal(new[] { 2.0, 4.0 }, new[] { Convert.ToDouble(item["P3"]), Convert.ToDouble(item["P7"]) });
        }

        [Fact]
        public void OtherListShowsActiveOtherItems()
        {
            var fees = NewCategory("Fees");
            Add(new OtherItem { SiteId = siteId, Name = "Towing", SalesCategoryId = fees.Id, OurCost = 30m, SellingPrice1 = 75m });
            Add(new OtherItem { SiteId = siteId, Name = "Old fee", SalesCategoryId = fees.Id, Inactive = true });
            // Single over the Fees rows also shows that the inactive fee is not listed.
            var row = Rows(FromRibbon("Other", r => r.OtherListReportButton), "Selling").Single(r => (string)r["Category"] == "Fees");
            Assert.Equal(new object[] { "Towing", 75.0 }, new[] { row["Name"], Convert.ToDouble(row["Selling"]) });
        }

        [Fact]
        public void TechnicianListShowsActiveTechnicians()
        {
            Add(new Technician { SiteId = siteId, Name = "Bob" });
            Add(new Technician { SiteId = siteId, Name = "Al", Inactive = true });
            Assert.Contains("Bob", Col(FromRibbon("Technicians", r => r.TechnicianListReportButton), "Name"));
            // The report is run again for the check that the inactive technician is left out.
            Assert.DoesNotContain("Al", Col(FromRibbon("Technicians", r => r.TechnicianListReportButton), "Name"));
        }

        [Fact]
        public void EfficiencyComparesHoursBilledWithHoursPaid()
        {
            var tech = Add(new Technician { SiteId = siteId, Name = "Bob", AverageHoursPerDay = 8 });
            var c = NewCustomer("Eff");
            var labour = NewCategory("Labour");
            // Two jobs inside the range: 3 hours on an invoiced order and 9 on an open one.
            foreach (var job in new[] { Tuple.Create(3.0, OrderStatus.Invoiced), Tuple.Create(9.0, OrderStatus.Open) })
            {
                var o = NewOrder(c, NewItem(c), x => { x.StatusId = (int)job.Item2; x.DocumentDate = new DateTime(2026, 3, 5); });
                Add(new OrderDetailServiceLabour { OrderHeaderId = o.Id, LabourItemId = LabourCode(), SalesCategoryId = labour.Id, TechnicianId = tech.Id, Units = job.Item1 });
            }
            var row = Rows(FromRibbon("Technicians", r => r.TechnicianEfficiencyReportButton, p =>
            {
                Pick(p, "StartDateTimePicker", new DateTime(2026, 3, 1));
                Pick(p, "EndDateTimePicker", new DateTime(2026, 3, 15));
            }), "HrsBilled").Single(r => (string)r["Name"] == "Bob");
            // Only the invoiced job's 3 hours count as billed; the open job's 9 do not. The
            // expected hours paid is 16.
            Assert.Equal(new[] { 3.0, 16.0 }, new[] { Convert.ToDouble(row["HrsBilled"]), Convert.ToDouble(row["HrsPaid"]) });
        }

        [Fact]
        public void ReconciliationTotalsTheDaysSalesWithItsMailSubjectAndFileName()
        {
            var cat = NewCategory("Parts X");
            var c = NewCustomer("Recon");
            // A closed invoice dated today by NewOrder's default, so it falls in today's
            // reconciliation.
            var o = NewOrder(c, NewItem(c), x => { x.StatusId = (int)OrderStatus.Closed; x.DocumentTypeId = (int)OrderDocumentType.Invoice; });
            Add(new OrderDetailStockItem { OrderHeaderId = o.Id, SalesCategoryId = cat.Id, Units = 2, LineTotal = 100m, Cost = 30m });
            var shown = FromRibbon("Management", r => r.ManagementReconciliationReportButton);
            var row = Rows(shown, "SalesCategoryName").Single(r => (string)r["SalesCategoryName"] == "Parts X");
            // Sales are the line total of 100. Cost of sales is 2 units × 30 = 60, so Cost is
            // taken per unit.
            Assert.Equal(new[] { 100.0, 60.0 }, new[] { Convert.ToDouble(row["TotalSalesAmount"]), Convert.ToDouble(row["CostOfSales"]) });
            // Read from the static report after its form closed. The file name ends in today's
            // date.
            Assert.Equal(new[] { "Sales Reconciliation Report", "ReconciliationReport-" + DateTime.Now.ToString("yyyy-MM-dd") }, new[] { shownReport.EmailSubject, shownReport.Filename });
        }

        [Fact]
        public void InspectionsDueListsTheServiceItemsDueThatDay()
        {
            var c = NewCustomer("Due");
            // Due at 10:00 on the picked day still matches that day, while the item due the next
            // day is left out.
            NewItem(c, i => { i.PlateNumber = "ABC1"; i.InspectionDue = DateTime.Today.AddDays(7).AddHours(10); });
            NewItem(c, i => { i.PlateNumber = "LATER"; i.InspectionDue = DateTime.Today.AddDays(8); });
            var shown = FromRibbon("Management", r => r.ManagementInspectionsDueReportButton, p => Pick(p, "DueDateTimePicker", DateTime.Today.AddDays(7)));
            Assert.Equal(new object[] { "ABC1" }, Col(shown, "PlateNumber"));
        }

        [Fact]
        public void UnresolvedItemsListsOpenAttentionItems()
        {
            var c = NewCustomer("Attention");
            var o = NewOrder(c, NewItem(c), x => { x.DocumentNumber = "WO-1"; x.DocumentTypeId = (int)OrderDocumentType.Estimate; });
            Add(new OrderDetailNeedAttention { OrderHeaderId = o.Id, Description = "Brake light" });
            // The resolved item is excluded, so Single finds only the open one.
            Add(new OrderDetailNeedAttention { OrderHeaderId = o.Id, Description = "Wipers", Resolved = true });
            // A start two days back covers the order, which NewOrder dates today.
            var shown = FromRibbon("Management", r => r.ManagementUnresolvedAttentionItemsReportButton, p => Pick(p, "StartDateTimePicker", DateTime.Today.AddDays(-2)));
            var row = Rows(shown, "Description").Single();
            Assert.Equal(new object[] { "Brake light", "WO-1" }, new[] { row["Description"], row["DocumentNumber"] });
        }

        [Fact]
        public void VoidsListsVoidedDocumentsInTheRange()
        {
            var c = NewCustomer("Void");
            NewOrder(c, NewItem(c), x => { x.DocumentNumber = "V-1"; x.StatusId = (int)OrderStatus.Void; x.VoidReason = "duplicate"; });
            // This void falls 40 days back, outside the five-day range, and the third order is not
            // void; neither is listed.
            NewOrder(c, NewItem(c), x => { x.DocumentNumber = "V-OLD"; x.StatusId = (int)OrderStatus.Void; x.DocumentDate = DateTime.Today.AddDays(-40); });
            NewOrder(c, NewItem(c), x => x.DocumentNumber = "OPEN");
            var row = Rows(FromRibbon("Management", r => r.ManagementVoidsReportButton, p =>
            {
                Pick(p, "StartDateTimePicker", DateTime.Today.AddDays(-5));
                Pick(p, "EndDateTimePicker", DateTime.Today);
            }), "VoidReason").Single();
            Assert.Equal(new object[] { "V-1", "duplicate" }, new[] { row["DocumentNumber"], row["VoidReason"] });
        }

        [Fact]
        public void LabourCodeAndSalesCategoryListsShowTheSitesCodes()
        {
            var cat = NewCategory("Zeta Labour");
            var brakes = Add(new LabourItem { SiteId = siteId, Code = "BR", Description = "Brakes", SalesCategoryId = cat.Id });
            Add(new LabourSubItem { SiteId = siteId, LabourItemId = brakes.Id, Description = "Pads", Amount = 80m });
            // Only rows for the new BR code are kept, and each sub-item shows as its own row.
            var codes = Rows(FromRibbon("Management", r => r.ManagementLabourCodeListReportButton), "Code").Where(r => (string)r["Code"] == "BR");
            Assert.Equal(new object[] { "Pads" }, codes.Select(r => r["SubCategoryDescription"]));
            Assert.Contains("Zeta Labour", Col(FromRibbon("Management", r => r.ManagementSalesCategoryListReportButton), "Name"));
        }

        [Fact]
        public void ServiceHistoryOfTheOpenServiceItemListsItsPartsAndLabour()
        {
            var c = NewCustomer("Owner");
            var item = NewItem(c, i => i.PlateNumber = "XYZ9");
            var cat = NewCategory("Parts");
            var o = NewOrder(c, item, x => x.DocumentNumber = "INV-3");
            Add(new OrderDetailStockItem { OrderHeaderId = o.Id, SalesCategoryId = cat.Id, Description = "Oil filter", Units = 1, LineTotal = 12m });
            // A half-hour labour line on the same order as the part.
            Add(new OrderDetailServiceLabour { OrderHeaderId = o.Id, LabourItemId = LabourCode(), SalesCategoryId = cat.Id, Description = "Oil change", Units = 0.5, LineTotal = 40m });
            // An order for another of the owner's items, which must not appear in this item's
            // history.
            NewOrder(c, NewItem(c), x => x.DocumentNumber = "ELSE");
            var shown = FromWindow(() => new ServiceItemForm(), item.Id, r => r.ServiceHistoryReportButton);
            Assert.Equal(new object[] { "XYZ9" }, Col(shown, "PlateNumber"));
            // The part line comes before the labour line.
            Assert.Equal(new object[] { "Oil filter", "Oil change" }, Rows(shown, "LineTotal").Select(r => r["Description"]));
        }
    }
}
