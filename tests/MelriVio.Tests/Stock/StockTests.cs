/*
 * Drives the main window's supplier, stock, other-item and technician tabs, and their record
 * windows, on the UI thread. Each test first calls Start, seeds rows through Insert or its own
 * context, and then runs its steps inside OnTab. Those steps click ribbon buttons and fill private
 * controls reached with TestApp.Field. Answers and handlers are registered with Dialogs before the
 * click that raises the box or window, and the recorded Messages and Shown are checked afterward.
 * Database state is checked at the end in a fresh context, after every window has been closed.
 */
using System;
using System.Collections;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using XtremeCommandBars;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Suppliers, stock, other items and technicians (jobs 49-58), from the main window's lists and the record windows.</summary>
    public class StockTests
    {
        /// <summary>
        /// Uses a short-lived context for each call, so each entity is submitted on its own.
        /// Callers read the returned entity's Id right away, which relies on the submit having
        /// filled in the generated key.
        /// </summary>
        static T Insert<T>(T entity) where T : class
        {
            using (var dc = TestApp.Db())
            {
                dc.GetTable<T>().InsertOnSubmit(entity);
                dc.SubmitChanges();
            }
            return entity;
        }

        /// <summary>
        /// Read from the settings on each use, so it follows whatever site the app currently has
        /// selected.
        /// </summary>
        static int SiteId { get { return Settings.Default.CurrentSiteId; } }

        /// <summary>Behind the gate, with the site's default province and technician rate set.</summary>
        static void Start()
        {
            // The site's Setting row is looked up with Single, so there must be exactly one for
            // the site. The "ON" and 80 written here are what later tests expect to see as
            // defaults on new suppliers and technicians.
            TestApp.BehindGate();
            using (var dc = TestApp.Db())
            {
                var setting = dc.GetTable<Setting>().Single(p => p.SiteId == SiteId);
                setting.DefaultProvince = "ON";
                setting.TechnicianHourlyRate = 80m;
                dc.SubmitChanges();
            }
        }

        /// <summary>Runs body with the main window open on the tab; closes every window it opened.</summary>
        static void OnTab(string tab, Action<MainForm, RibbonBarWrapper> body)
        {
            // The window is sized so the ribbon and lists lay out fully, and DoEvents after Show
            // lets its load handlers run before any private field is read.
            Ui.Run(() =>
            {
                var form = new MainForm { Size = new System.Drawing.Size(1100, 700) };
                form.Show();
                Application.DoEvents();
                try
                {
                    var ribbon = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                    // Switches to the tab whose caption matches the text, so that tab's list is
                    // the one loaded and its ribbon buttons are the ones in use.
                    Ribbon.Click(form, tab);
                    Application.DoEvents();
                    body(form, ribbon);
                }
                finally
                {
                    // Gathered with ToList before closing anything, because closing a form removes
                    // it from OpenForms while the loop would still be enumerating it; modal
                    // windows are left out.
                    foreach (var f in Application.OpenForms.Cast<Form>().Where(f => f != form && !f.Modal).ToList())
                        f.Close();
                    form.Close();
                }
            });
        }

        /// <summary>Waits for a list of the main window to finish loading and selects the rows of these Ids.</summary>
        static void Select(DataListUserControl list, params int[] ids)
        {
            // Pumps messages for up to 30 seconds while the list reports it is busy. After the
            // timeout it carries on with whatever the cache holds, so a slow load shows up later
            // as a failed assertion rather than here.
            var end = DateTime.Now.AddSeconds(30);
            while (list.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
            // The cache is reached by reflection on a property named Cache. Cache index i is taken
            // to be ListView row i, so selecting index i selects that entity. Called with no Ids,
            // this only waits for loading and clears the selection.
            var cache = (IList)list.GetType().GetProperty("Cache").GetValue(list, null);
            var view = TestApp.Field<ListView>(list, "listView");
            view.SelectedIndices.Clear();
            // With Ids 7 and 9 and a cache of Ids 3, 7, 9, rows 1 and 2 end up selected.
            for (int i = 0; i < cache.Count; i++)
                if (ids.Contains(((IEntity)cache[i]).Id))
                    view.SelectedIndices.Add(i);
        }

        /// <summary>
        /// Counts the cached entities, not the ListView rows. The delete helper compares these
        /// counts before and after.
        /// </summary>
        static int Rows(DataListUserControl list)
        {
            return ((IList)list.GetType().GetProperty("Cache").GetValue(list, null)).Count;
        }

        /// <summary>
        /// DoEvents after the click lets any window the button opens finish loading before the test
        /// looks for it.
        /// </summary>
        static void Click(Form form, CommandBarControl button)
        {
            Ribbon.Click(form, button);
            Application.DoEvents();
        }

        /// <summary>
        /// Takes the newest open form of the type, which is the one the last click opened. Last
        /// throws if no such form is open, which fails the test at the step that should have opened
        /// it.
        /// </summary>
        static TForm Opened<TForm>() where TForm : Form
        {
            Application.DoEvents();
            return Application.OpenForms.OfType<TForm>().Last();
        }

        [Fact]
        public void NewSupplierFromTheListIsSavedAndStartsItemsLinkedToIt()
        {
            // Checks four things in turn. The new supplier window defaults its province, and hides
            // its New group until the supplier is saved. Other and stock items started from the
            // saved supplier lock their supplier boxes. A later save-and-close updates the list
            // row.
            Start();
            OnTab(Resources.SuppliersTabText, (main, ribbon) =>
            {
                var list = TestApp.Field<SupplierListUserControl>(main, "supplierListUserControl1");
                Click(main, ribbon.NewSupplierButton);
                var form = Opened<SupplierForm>();
                var window = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                Assert.False(window.NewEntityGroup.Visible);
                var supplier = TestApp.Field<SupplierUserControl>(form, "dataItemUserControl");
                Assert.Equal("ON", supplier.Supplier.Province);
                // Column 1 of the fields panel holds the edit boxes. This test takes row 0 to be
                // the name and row 3 to be the city.
                Func<int, TextBox> field = row => (TextBox)TestApp.Field<TableLayoutPanel>(supplier, "fieldsPanel").GetControlFromPosition(1, row);
                field(0).Text = "Acme Parts";
                Click(form, window.SaveQuickAccessButton);
                Assert.True(window.NewEntityGroup.Visible);
                // The list on the main window is refreshed by the save, and the new supplier is
                // taken to be the last cached row.
                Assert.Equal("Acme Parts", list.Cache.Last().Name);

                // An other item started from the supplier's own window comes pre-linked to that
                // supplier, and its primary supplier box cannot be edited.
                Click(form, window.NewOtherButton);
                var other = TestApp.Field<OtherItemUserControl>(Opened<OtherItemForm>(), "dataItemUserControl");
                Assert.Equal("Acme Parts", other.OtherItem.Supplier.Name);
                Assert.True(TestApp.Field<TextBox>(other, "primarySupplierTextBox").ReadOnly);
                // Starting a stock item from the list's context menu needs the supplier's row
                // selected first. Both its supplier boxes come back read-only.
                Select(list, supplier.Id);
                TestApp.Field<ToolStripMenuItem>(list, "stockItemToolStripMenuItem").PerformClick();
                var stock = TestApp.Field<StockItemUserControl>(Opened<StockItemForm>(), "dataItemUserControl");
                Assert.Equal("Acme Parts", stock.StockItem.Supplier.Name);
                Assert.True(TestApp.Field<TextBox>(stock, "primarySupplierTextBox").ReadOnly && TestApp.Field<TextBox>(stock, "secondarySupplierTextBox").ReadOnly);

                // field still points at the supplier window's panel, which stays open behind the
                // item windows, so this edits the saved supplier.
                field(3).Text = "Ottawa";
                Click(form, window.SaveAndCloseEntityButton);
                Assert.Equal("Ottawa", list.Cache.Last().City);
            });
            using (var dc = TestApp.Db())
                Assert.Equal("Ottawa", dc.Suppliers.Single(p => p.Name == "Acme Parts").City);
        }

        /// <summary>
        /// Creates a customer and an open order numbered 1001 for today, linked to that customer.
        /// The delete tests attach detail rows or a technician to the returned header so that an
        /// item is in use by an order.
        /// </summary>
        static OrderHeader Order()
        {
            var customer = Insert(new Customer { SiteId = SiteId, FirstName = "Ann", LastName = "Lee" });
            return Insert(new OrderHeader { SiteId = SiteId, DocumentNumber = "1001", DocumentDate = DateTime.Today, StatusId = (int)OrderStatus.Open,
                DocumentTypeId = (int)OrderDocumentType.Order, OrderDetailCustomer = new OrderDetailCustomer { CustomerId = customer.Id } });
        }

        /// <summary>Selects the rows of these Ids on the tab's list, clicks Delete and confirms; returns the messages shown after.</summary>
        static string[] DeleteOnList(string tab, string list, Func<RibbonBarWrapper, CommandBarControl> button, params int[] ids)
        {
            // Filled inside the UI closure and read after OnTab returns, since the assertions run
            // outside the window.
            int before = 0, after = 0;
            OnTab(tab, (main, ribbon) =>
            {
                var control = TestApp.Field<DataListUserControl>(main, list);
                Select(control, ids);
                before = Rows(control);
                // The Yes answer is registered before the click, so the confirmation box that
                // Delete raises is accepted.
                Dialogs.Answer(DialogResult.Yes);
                Click(main, button(ribbon));
                after = Rows(control);
            });
            // The first message must be the confirmation for this many rows, and every message
            // after it is taken as one refused item. With three Ids and two refusals, exactly one
            // row must have left the list.
            Assert.Equal(ConfirmText(ids.Length), Dialogs.Messages[0]);
            var refused = Dialogs.Messages.Skip(1).ToArray();
            Assert.Equal(ids.Length - refused.Length, before - after);
            return refused;
        }

        static string ConfirmText(int count)
        {
            // Uses the single-item text when count is 1; otherwise the count is formatted into the
            // plural text, for example 3 for three rows.
            return count == 1 ? Resources.ConfirmDeleteItemText : string.Format(Resources.ConfirmDeleteMultipleItemsText, count);
        }

        [Fact]
        public void DeletingSuppliersSparesThoseItemsStillName()
        {
            // Used is named by an other item, so only Free may go. The final check shows the site
            // also holds General Supplier, which the deletion leaves alone.
            Start();
            var used = Insert(new Supplier { SiteId = SiteId, Name = "Used" });
            var free = Insert(new Supplier { SiteId = SiteId, Name = "Free" });
            using (var dc = TestApp.Db())
            {
                var site = dc.Sites.Single(p => p.Id == SiteId);
                // The other item needs a sales category, so it takes the site's fee category. Its
                // SupplierId is what makes Used count as in use.
                dc.OtherItems.InsertOnSubmit(new OtherItem { SiteId = SiteId, Name = "Disposal", SupplierId = used.Id, SalesCategory = site.Setting.FeeSalesCategory });
                dc.SubmitChanges();
            }
            Assert.Equal(new[] { "'Used' is used by one or more items and cannot be deleted." }, DeleteOnList(Resources.SuppliersTabText, "supplierListUserControl1", r => r.DeleteSupplierButton, used.Id, free.Id));
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "General Supplier", "Used" }, dc.Suppliers.Where(p => p.SiteId == SiteId).Select(p => p.Name).OrderBy(p => p).ToArray());
        }

        [Fact]
        public void NewStockItemTakesItsDefaultsCodesSupplierAndPriceByMarginAndThenFees()
        {
            // Seeds a second supplier, a Tyres category with margin 50, and an existing Belt whose
            // location feeds the location box's autocomplete. It also adds a fee, which stays
            // hidden until the item is saved, and a label for custom field 1.
            Start();
            Insert(new Supplier { SiteId = SiteId, Name = "Acme" });
            int id = 0;
            string parts;
            using (var dc = TestApp.Db())
            {
                var site = dc.Sites.Single(p => p.Id == SiteId);
                parts = site.Setting.PartSalesCategory.Name;
                dc.SalesCategories.InsertOnSubmit(new SalesCategory { SiteId = SiteId, Name = "Tyres", Margin = 50 });
                dc.StockItems.InsertOnSubmit(new StockItem { SiteId = SiteId, Name = "Belt", SupplierCodeNumber = "B", InternalCodeNumber = "B", Location = "Shelf A", SalesCategory = site.Setting.PartSalesCategory, StockCategory = site.StockCategories.Single() });
                dc.GetTable<AdditionalFee>().InsertOnSubmit(new AdditionalFee { SiteId = SiteId, Name = "Tire levy", Amount = 4m });
                dc.CustomFields.InsertOnSubmit(new CustomField { SiteId = SiteId, TableName = "StockItems", CustomField1 = "Bin" });
                dc.SubmitChanges();
            }
            OnTab(Resources.StockTabText, (main, ribbon) =>
            {
                Click(main, ribbon.NewStockItemButton);
                var form = Opened<StockItemForm>();
                var window = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                var control = TestApp.Field<StockItemUserControl>(form, "dataItemUserControl");
                Func<string, TextBox> box = name => TestApp.Field<TextBox>(control, name);
                // A new item starts in the General stock category and in the site's part sales
                // category, read from the settings above.
                Assert.Equal("General", ((StockCategory)TestApp.Field<ComboBox>(control, "stockCategoryComboBox").SelectedItem).Name);
                Assert.Equal(parts, TestApp.Field<ComboBox>(control, "salesCategoryIdComboBox").Text);
                Assert.Contains("Shelf A", box("locationTextBox").AutoCompleteCustomSource.Cast<string>());
                Assert.Equal("Bin:", TestApp.Field<Label>(control, "customField1Label").Text);
                Assert.False(TestApp.Field<Control>(control, "stockItemAdditionalFeesUserControl1").Visible);

                // Focus is moved off the supplier code box after it is set. That leave is what
                // copies WT-15 into the empty internal code box, so setting Text alone would not
                // show it.
                box("nameTextBox").Text = "Winter tyre";
                form.Activate();
                box("supplierCodeNumberTextBox").Focus();
                box("supplierCodeNumberTextBox").Text = "WT-15";
                box("nameTextBox").Focus();
                Application.DoEvents();
                Assert.Equal("WT-15", box("internalCodeNumberTextBox").Text);
                box("ourCostTextBox").Text = "60";
                // Likewise, the price is recalculated when the sales category combo loses focus.
                // With cost 60 and margin 50 the expected 120 is 60 / (1 − 0.50), not the 90 a 50%
                // markup would give.
                TestApp.Field<ComboBox>(control, "salesCategoryIdComboBox").Focus();
                TestApp.Field<ComboBox>(control, "salesCategoryIdComboBox").Text = "Tyres";
                box("nameTextBox").Focus();
                Assert.Equal(120m, control.StockItem.SellingPrice1);
                // The picker handler must be registered before the find button opens the picker.
                // Its OK button returns the supplier the test expects to be Acme.
                Dialogs.Handle<SupplierPickerForm>(f => TestApp.Field<Button>(f, "okButton").PerformClick());
                TestApp.Field<Button>(control, "findPrimarySupplierButton").PerformClick();
                Assert.Equal("Acme", box("primarySupplierTextBox").Text);
                box("customField1TextBox").Text = "A-7";
                Click(form, window.SaveQuickAccessButton);
                // After the first save the control holds the new row's Id. The window title and Id
                // box switch to the saved item.
                id = control.Id;
                Assert.True(id > 0);
                Assert.Equal("Stock Item - Winter tyre", form.Text);
                Assert.Equal(id.ToString(), box("idTextBox").Text);

                // The fee list only appears once the item has an Id. Checking index 0 links the
                // one fee the final check expects, Tire levy.
                Assert.True(TestApp.Field<Control>(control, "stockItemAdditionalFeesUserControl1").Visible);
                TestApp.Field<CheckedListBox>(TestApp.Field<Control>(control, "stockItemAdditionalFeesUserControl1"), "feesCheckedListBox").SetItemChecked(0, true);
                Click(form, window.SaveAndCloseEntityButton);
                Assert.True(form.IsDisposed);

                var list = TestApp.Field<StockItemListUserControl>(main, "stockItemListUserControl1");
                // Reopens the saved item from the list to confirm its categories were stored, then
                // changes price 2 and checks that the list cache picks up 110.
                Select(list, id);
                Click(main, ribbon.OpenStockItemButton);
                control = TestApp.Field<StockItemUserControl>(Opened<StockItemForm>(), "dataItemUserControl");
                Assert.Equal(new[] { "Tyres", "General" }, new[] { TestApp.Field<ComboBox>(control, "salesCategoryIdComboBox").Text, TestApp.Field<ComboBox>(control, "stockCategoryComboBox").Text });
                TestApp.Field<TextBox>(control, "sellingPrice2TextBox").Text = "110";
                // Opened returns the same reopened window both times, the last StockItemForm still
                // open.
                Click(Opened<StockItemForm>(), TestApp.Field<RibbonBarWrapper>(Opened<StockItemForm>(), "ribbonBar").SaveAndCloseEntityButton);
                Assert.Equal(110m, list.Cache.Single(p => p.Id == id).SellingPrice2);
            });
            using (var dc = TestApp.Db())
            {
                var item = dc.StockItems.Single(p => p.Id == id);
                // Checks everything set through the window at once: the copied codes, supplier,
                // both categories, cost, the two prices, custom field 1 and the single linked fee.
                Assert.Equal(new object[] { "WT-15", "WT-15", "Acme", "Tyres", "General", 60m, 120m, 110m, "A-7", "Tire levy" },
                    new object[] { item.SupplierCodeNumber, item.InternalCodeNumber, item.Supplier.Name, item.SalesCategory.Name, item.StockCategory.Name, item.OurCost, item.SellingPrice1, item.SellingPrice2, item.CustomField1, item.StockItemAdditionalFees.Single().AdditionalFee.Name });
            }
        }

        [Fact]
        public void DeletingStockItemsSparesThoseOnOrdersOrWithFees()
        {
            // Belt is put on an order, Tyre gets a fee link, and Hose is left unused, so only Hose
            // may be deleted.
            Start();
            int onOrder, withFee, free;
            using (var dc = TestApp.Db())
            {
                var site = dc.Sites.Single(p => p.Id == SiteId);
                Func<string, StockItem> item = name => new StockItem { SiteId = SiteId, Name = name, SalesCategory = site.Setting.PartSalesCategory, StockCategory = site.StockCategories.Single() };
                var items = new[] { item("Belt"), item("Tyre"), item("Hose") };
                dc.StockItems.InsertAllOnSubmit(items);
                var fee = new AdditionalFee { SiteId = SiteId, Name = "Tire levy" };
                dc.GetTable<AdditionalFee>().InsertOnSubmit(fee);
                // Submitted first so that the items and the fee have Ids before the link row that
                // needs them is added.
                dc.SubmitChanges();
                dc.GetTable<StockItemAdditionalFee>().InsertOnSubmit(new StockItemAdditionalFee { StockItemId = items[1].Id, AdditionalFeeId = fee.Id });
                dc.SubmitChanges();
                onOrder = items[0].Id; withFee = items[1].Id; free = items[2].Id;
            }
            var order = Order();
            // The order line copies the item's own sales category, read through a separate
            // context.
            Insert(new OrderDetailStockItem { OrderHeaderId = order.Id, StockItemId = onOrder, SalesCategoryId = SalesCategoryOf(onOrder), Description = "Belt", Units = 1 });
            // The refusals are expected with Tyre before Belt, which is not the order the Ids are
            // passed in.
            Assert.Equal(new[] { "'Tyre' has additional fees and cannot be deleted.", "'Belt' is used by one or more orders and cannot be deleted." },
                DeleteOnList(Resources.StockTabText, "stockItemListUserControl1", r => r.DeleteStockItemButton, onOrder, withFee, free));
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "Belt", "Tyre" }, dc.StockItems.Select(p => p.Name).OrderBy(p => p).ToArray());
        }

        static int SalesCategoryOf(int stockItemId)
        {
            // A fresh context is used so the order line can be built outside the one that created
            // the items.
            using (var dc = TestApp.Db())
                return dc.StockItems.Single(p => p.Id == stockItemId).SalesCategoryId;
        }

        [Fact]
        public void StockCategoriesAreAddedAndDeletedInTheirListWindowButGeneralStays()
        {
            // The list window handler is registered before the management button opens it, and all
            // the steps run inside it.
            Start();
            OnTab(Resources.ManagementTabText, (main, ribbon) =>
            {
                Dialogs.Handle<StockCategoryListForm>(f =>
                {
                    var list = TestApp.Field<StockCategoryListUserControl>(f, "stockCategoryListUserControl1");
                    var listRibbon = TestApp.Field<RibbonBarWrapper>(f, "ribbonBar");
                    // No Ids are passed here, so this only waits for the list to finish loading.
                    Select(list);
                    Click(f, listRibbon.NewEntityButton);
                    var form = Opened<StockCategoryForm>();
                    var editor = TestApp.Field<StockCategoryUserControl>(form, "dataItemUserControl");
                    ((TextBox)TestApp.Field<TableLayoutPanel>(editor, "fieldsPanel").GetControlFromPosition(1, 0)).Text = "Tyres";
                    Click(form, TestApp.Field<RibbonBarWrapper>(form, "ribbonBar").SaveAndCloseEntityButton);
                    Assert.Equal(new[] { "General", "Tyres" }, list.Cache.Select(p => p.Name));

                    // Deleting General (row 0) is refused with the system-item message. Row 1 is
                    // still Tyres afterward, and its delete goes through, leaving General alone.
                    Select(list, list.Cache[0].Id);
                    Dialogs.Answer(DialogResult.Yes);
                    Click(f, listRibbon.DeleteEntityButton);
                    Select(list, list.Cache[1].Id);
                    Dialogs.Answer(DialogResult.Yes);
                    Click(f, listRibbon.DeleteEntityButton);
                    Assert.Equal(new[] { "General" }, list.Cache.Select(p => p.Name));
                    // Closes the list window from inside its handler once the checks are done.
                    f.Close();
                });
                Click(main, ribbon.StockCategoriesManagementButton);
            });
            // The first shown window is recorded as its type name and title.
            Assert.Equal("StockCategoryListForm: Stock Categories", Dialogs.Shown[0]);
            // Expects confirm, refusal, confirm, one set for each of the two delete clicks.
            Assert.Equal(new[] { ConfirmText(1), string.Format(Resources.SystemItemCannotBeDeleted, "General"), ConfirmText(1) }, Dialogs.Messages);
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "General" }, dc.StockCategories.Where(p => p.SiteId == SiteId).Select(p => p.Name).ToArray());
        }

        [Fact]
        public void PriceChangeRaisesOneStockCategoryByPercentAndLabourByAnAmount()
        {
            // Both items start at 10.15 and 10.05, only Winter tyre is in the Tyres category, and
            // the labour sub-item is 50. This lets each option be seen on its own.
            Start();
            int tyres, general, labour;
            using (var dc = TestApp.Db())
            {
                var site = dc.Sites.Single(p => p.Id == SiteId);
                var category = new StockCategory { SiteId = SiteId, Name = "Tyres", FriendlyName = "Tyres" };
                Func<string, StockCategory, StockItem> item = (name, c) => new StockItem { SiteId = SiteId, Name = name, SalesCategory = site.Setting.PartSalesCategory, StockCategory = c, SellingPrice1 = 10.15m, SellingPrice2 = 10.05m };
                var items = new[] { item("Winter tyre", category), item("Belt", site.StockCategories.Single(p => p.Name == "General")) };
                dc.StockItems.InsertAllOnSubmit(items);
                var sub = new LabourSubItem { SiteId = SiteId, Description = "Brakes", Amount = 50m, LabourItem = site.LabourItems.First() };
                dc.GetTable<LabourSubItem>().InsertOnSubmit(sub);
                dc.SubmitChanges();
                tyres = items[0].Id; general = items[1].Id; labour = sub.Id;
            }
            // 10.15 + 10% = 11.165, which the rounding setting takes to the even cent.
            var rounding = Settings.Default.RoundingMethod;
            // The rounding setting is changed for this test only and put back in the finally
            // block, so later tests see the original value.
            Settings.Default["RoundingMethod"] = MidpointRounding.ToEven;
            try
            {
                OnTab(Resources.ManagementTabText, (main, ribbon) =>
                {
                    Dialogs.Handle<StockItemPriceChangeForm>(f =>
                    {
                        var options = TestApp.Field<FlowLayoutPanel>(f, "optionsPanel");
                        // Sets a 10 percent raise limited to the Tyres category, with price 2 left
                        // unchecked.
                        options.Controls.OfType<NumericUpDown>().Single().Value = 10;
                        options.Controls.OfType<ComboBox>().Single().Text = "Tyres";
                        options.Controls.OfType<CheckBox>().Single(c => c.Text == "Price 2").Checked = false;
                        // Yes accepts the confirmation and OK closes the result box. Both are
                        // registered before the accept button is pressed.
                        Dialogs.Answer(DialogResult.Yes);
                        Dialogs.Answer(DialogResult.OK);
                        ((Button)f.AcceptButton).PerformClick();
                    });
                    Click(main, ribbon.StockItemPriceChangeButton);
                    Dialogs.Handle<LabourPriceChangeForm>(f =>
                    {
                        var options = TestApp.Field<FlowLayoutPanel>(f, "optionsPanel");
                        // −2.5 with Amount chosen lowers by a fixed amount rather than by a
                        // percent, so 50 becomes 47.5.
                        options.Controls.OfType<NumericUpDown>().Single().Value = -2.5m;
                        options.Controls.OfType<RadioButton>().Single(c => c.Text == "Amount").Checked = true;
                        Dialogs.Answer(DialogResult.Yes);
                        Dialogs.Answer(DialogResult.OK);
                        ((Button)f.AcceptButton).PerformClick();
                    });
                    Click(main, ribbon.LabourPriceChangeButton);
                });
            }
            finally
            {
                Settings.Default["RoundingMethod"] = rounding;
            }
            // Each run reports "1 prices changed.", one price each time: Winter tyre's price 1 and
            // the Brakes sub-item.
            Assert.Equal(new[] { "Change the prices by 10.00%? This cannot be undone.", "1 prices changed.", "Change the prices by -2.50? This cannot be undone.", "1 prices changed." }, Dialogs.Messages);
            using (var dc = TestApp.Db())
            {
                // The order is Winter tyre's price 1 and 2, then Belt's. Only the first changes;
                // Belt's are untouched because its category is General.
                Assert.Equal(new[] { 11.16m, 10.05m, 10.15m, 10.05m }, new[] { tyres, general }.SelectMany(id => dc.StockItems.Where(p => p.Id == id).Select(p => new[] { p.SellingPrice1, p.SellingPrice2 }).Single()));
                Assert.Equal(47.5m, dc.GetTable<LabourSubItem>().Single(p => p.Id == labour).Amount);
            }
        }

        [Fact]
        public void OtherItemIsAddedWithTheFeeCategoryThenUpdatedFromTheList()
        {
            // Also checks that saving with an empty name is refused before any row exists.
            Start();
            Insert(new Supplier { SiteId = SiteId, Name = "Acme" });
            Insert(new CustomField { SiteId = SiteId, TableName = "OtherItems", CustomField2 = "GL code" });
            string fees;
            using (var dc = TestApp.Db())
                fees = dc.Sites.Single(p => p.Id == SiteId).Setting.FeeSalesCategory.Name;
            OnTab(Resources.OtherTabText, (main, ribbon) =>
            {
                var list = TestApp.Field<OtherItemListUserControl>(main, "otherItemListUserControl1");
                Click(main, ribbon.NewOtherButton);
                var form = Opened<OtherItemForm>();
                var window = TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
                var control = TestApp.Field<OtherItemUserControl>(form, "dataItemUserControl");
                Func<string, TextBox> box = name => TestApp.Field<TextBox>(control, name);
                // A new other item defaults to the site's fee sales category rather than the part
                // category used for stock items.
                Assert.Equal(fees, TestApp.Field<ComboBox>(control, "salesCategoryIdComboBox").Text);
                Assert.Equal("GL code:", TestApp.Field<Label>(control, "customField2Label").Text);
                Click(form, window.SaveQuickAccessButton);
                // The save with no name shows only the NameCannotBeEmpty message.
                Assert.Equal(new[] { Resources.NameCannotBeEmpty }, Dialogs.Messages);

                box("nameTextBox").Text = "Disposal";
                box("sellingPrice1TextBox").Text = "7.5";
                box("customField2TextBox").Text = "4100";
                Dialogs.Handle<SupplierPickerForm>(f => TestApp.Field<Button>(f, "okButton").PerformClick());
                TestApp.Field<Button>(control, "findPrimarySupplierButton").PerformClick();
                Assert.Equal("Acme", box("primarySupplierTextBox").Text);
                Click(form, window.SaveAndCloseEntityButton);
                Assert.True(form.IsDisposed);

                // The item just saved is taken to be the last cached row in the list.
                Select(list, list.Cache.Last().Id);
                Click(main, ribbon.OpenOtherButton);
                form = Opened<OtherItemForm>();
                TestApp.Field<TextBox>(TestApp.Field<OtherItemUserControl>(form, "dataItemUserControl"), "sellingPrice1TextBox").Text = "8";
                Click(form, TestApp.Field<RibbonBarWrapper>(form, "ribbonBar").SaveAndCloseEntityButton);
                Assert.Equal(8m, list.Cache.Last().SellingPrice1);
            });
            using (var dc = TestApp.Db())
            {
                // Single for the site proves the refused first save added no row.
                var item = dc.OtherItems.Single(p => p.SiteId == SiteId);
                Assert.Equal(new object[] { "Disposal", 8m, "4100", "Acme", fees }, new object[] { item.Name, item.SellingPrice1, item.CustomField2, item.Supplier.Name, item.SalesCategory.Name });
            }
        }

        [Fact]
        public void DeletingOtherItemsSparesThoseOnOrders()
        {
            // Disposal goes on an order while Towing stays free, so only Towing may be deleted.
            Start();
            int used, free, category;
            using (var dc = TestApp.Db())
            {
                category = dc.Sites.Single(p => p.Id == SiteId).Setting.FeeSalesCategory.Id;
                var items = new[] { new OtherItem { SiteId = SiteId, Name = "Disposal", SalesCategoryId = category }, new OtherItem { SiteId = SiteId, Name = "Towing", SalesCategoryId = category } };
                dc.OtherItems.InsertAllOnSubmit(items);
                dc.SubmitChanges();
                used = items[0].Id; free = items[1].Id;
            }
            Insert(new OrderDetailOtherItem { OrderHeaderId = Order().Id, OtherItemId = used, SalesCategoryId = category, Description = "Disposal", Units = 1 });
            Assert.Equal(new[] { "'Disposal' is used by one or more orders and cannot be deleted." },
                DeleteOnList(Resources.OtherTabText, "otherItemListUserControl1", r => r.DeleteOtherButton, used, free));
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "Disposal" }, dc.OtherItems.Select(p => p.Name).ToArray());
        }

        [Fact]
        public void NewTechnicianTakesTheSiteDefaultsAColourAndPictureThenShowsOwnAppointments()
        {
            // The custom field label, the colour dialog result and a temporary 200×100 PNG are all
            // set up before the window opens.
            Start();
            Insert(new CustomField { SiteId = SiteId, TableName = "Technicians", CustomField1 = "Licence" });
            string picture = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "stock-tests-face.png");
            using (var bitmap = new System.Drawing.Bitmap(200, 100))
                bitmap.Save(picture, System.Drawing.Imaging.ImageFormat.Png);
            OnTab(Resources.TechnicianTabText, (main, ribbon) =>
            {
                Click(main, ribbon.NewTechnicianButton);
                var form = Opened<TechnicianForm>();
                var control = TestApp.Field<TechnicianUserControl>(form, "dataItemUserControl");
                Func<string, TextBox> box = name => TestApp.Field<TextBox>(control, name);
                var appointments = TestApp.Field<AppointmentsUserControl>(control, "appointmentsUserControl1");
                Assert.Equal("ON", box("provinceTextBox").Text);
                // The rate box shows the 80 that Start wrote into the site settings.
                Assert.Equal(80m, decimal.Parse(box("averageHourlyRateTextBox").Text));
                // The appointments panel stays hidden until the technician has been saved.
                Assert.False(appointments.Visible);

                box("nameTextBox").Text = "Sam";
                box("customField1TextBox").Text = "L-1";
                TestApp.Field<ColorDialog>(control, "colorDialog1").Color = System.Drawing.Color.Orange;
                // OK is registered so the colour dialog returns at once, with the colour set on it
                // just above. Raising the swatch panel's click then applies that colour as its
                // background.
                Dialogs.Answer(DialogResult.OK);
                Raise(TestApp.Field<Panel>(control, "panel8"));
                Assert.Equal(System.Drawing.Color.Orange.ToArgb(), TestApp.Field<Panel>(control, "panel8").BackColor.ToArgb());
                Dialogs.Handle<Form>(f =>
                {
                    // Mono's open-file window: the file name box, then Open.
                    f.Controls.OfType<ComboBox>().Single(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = picture;
                    f.Controls.OfType<Button>().Single(c => c.Text == "Open").PerformClick();
                });
                Raise(TestApp.Field<PictureBox>(control, "pictureBox1"));
                // The 200×100 picture is expected to show at 96×48, keeping its 2:1 shape.
                Assert.Equal(new System.Drawing.Size(96, 48), TestApp.Field<PictureBox>(control, "pictureBox1").Image.Size);
                Click(form, TestApp.Field<RibbonBarWrapper>(form, "ribbonBar").SaveQuickAccessButton);

                // After the save the appointments panel shows and is bound to the new technician's
                // Id.
                Assert.True(appointments.Visible);
                Assert.Equal(control.Id, appointments.TechnicianId);
            });
            using (var dc = TestApp.Db())
            {
                var technician = dc.Technicians.Single(p => p.SiteId == SiteId);
                // Also expects 7.5 average hours per day, which this test never types in.
                Assert.Equal(new object[] { "Sam", 80m, 7.5, "ON", System.Drawing.Color.Orange.ToArgb(), "L-1", true },
                    new object[] { technician.Name, technician.AverageHourlyRate, technician.AverageHoursPerDay, technician.Province, technician.ColorArgb, technician.CustomField1, technician.Picture != null });
            }
        }

        static void Raise(Control control)
        {
            // Calls the protected OnClick through reflection, so the control's Click handlers run
            // as if it had been clicked. DoEvents then lets any window they open appear.
            control.GetType().GetMethod("OnClick", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(control, new object[] { EventArgs.Empty });
            Application.DoEvents();
        }

        [Fact]
        public void DeletingTechniciansSparesThoseOnOrdersOrAppointments()
        {
            // Sam is put on an order, Sid gets an appointment, and Sue is free, so only Sue may be
            // deleted.
            Start();
            var onOrder = Insert(new Technician { SiteId = SiteId, Name = "Sam" });
            var booked = Insert(new Technician { SiteId = SiteId, Name = "Sid" });
            var free = Insert(new Technician { SiteId = SiteId, Name = "Sue" });
            int order = Order().Id;
            using (var dc = TestApp.Db())
            {
                // Sam is tied to the order through the header's TechnicianId, not through a detail
                // row.
                dc.OrderHeaders.Single(p => p.Id == order).TechnicianId = onOrder.Id;
                dc.Appointments.InsertOnSubmit(new Appointment { SiteId = SiteId, Subject = "Brakes", StartTime = DateTime.Today, EndTime = DateTime.Today.AddHours(1), TechnicianId = booked.Id });
                dc.SubmitChanges();
            }
            // The appointment refusal for Sid is expected before the order refusal for Sam.
            Assert.Equal(new[] { "'Sid' has one or more appointments and cannot be deleted.", "'Sam' is used by one or more orders and cannot be deleted." },
                DeleteOnList(Resources.TechnicianTabText, "technicianListUserControl1", r => r.DeleteTechnicianButton, onOrder.Id, booked.Id, free.Id));
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "Sam", "Sid" }, dc.Technicians.Select(p => p.Name).OrderBy(p => p).ToArray());
        }
    }
}
