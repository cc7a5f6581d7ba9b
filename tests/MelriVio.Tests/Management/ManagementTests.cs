/*
 * Exercises the Management tab's dialogs and checks both what the user sees and what reaches the
 * database. Main opens the main window. Open clicks the Management tab and a ribbon button and
 * runs the test body inside the modal dialog that appears, and Manage joins the two. Inside the
 * dialogs, the tests type into private fields found by TestApp.Field, edit grid cells through
 * their editing control and select list rows by Id. Rows are seeded and read back through separate
 * data contexts. LogOnAs starts the program again as another user so that later windows are built
 * for that user's role.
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
    /// <summary>Management and configuration (jobs 59-68), from the Management tab of the main window.</summary>
    public class ManagementTests
    {
        /// <summary>
        /// Read on each use, so it follows the site that LogOnAs restores.
        /// </summary>
        static int SiteId { get { return Settings.Default.CurrentSiteId; } }

        /// <summary>Runs body with the main window open; closes every window it opened.</summary>
        static void Main(Action<MainForm, RibbonBarWrapper> body)
        {
            Ui.Run(() =>
            {
                var main = new MainForm { Size = new System.Drawing.Size(1100, 700) };
                main.Show();
                Application.DoEvents();
                try { body(main, Bar(main)); }
                finally
                {
                    // Every other non-modal window is closed in finally, so record windows opened
                    // by the body do not outlive a failed test. ToList is needed because closing a
                    // form changes Application.OpenForms.
                    foreach (var f in Application.OpenForms.Cast<Form>().Where(f => f != main && !f.Modal).ToList())
                        f.Close();
                    main.Close();
                }
            });
        }

        /// <summary>Clicks the Management tab and the button, and runs inDialog in the modal window it opens.</summary>
        static void Open<TForm>(MainForm main, CommandBarControl button, Action<TForm> inDialog) where TForm : Form
        {
            // shown records that the handler ran. If the button opens no TForm, the assertion
            // after the click fails with the form's name.
            bool shown = false;
            // The Management tab is selected by its caption first, so the button belongs to the
            // active tab when it is clicked.
            Ribbon.Click(main, Resources.ManagementTabText);
            Dialogs.Handle<TForm>(f =>
            {
                shown = true;
                try { inDialog(f); }
                finally
                {
                    // Record windows opened from the dialog are closed before the handler returns,
                    // while the modal dialog itself is left to the body.
                    foreach (var o in Application.OpenForms.Cast<Form>().Where(o => o != main && !o.Modal).ToList())
                        o.Close();
                }
            });
            // The handler must already be registered when this click shows the modal dialog.
            Click(main, button);
            Assert.True(shown, typeof(TForm).Name + " was not shown");
        }

        static void Manage<TForm>(Func<RibbonBarWrapper, CommandBarControl> button, Action<TForm> inDialog) where TForm : Form
        {
            Main((main, ribbon) => Open(main, button(ribbon), inDialog));
        }

        /// <summary>Types into a cell of a grid (its new row when row is -1) as a user does and leaves it.</summary>
        static void Type(DataGridView grid, int row, string column, string text)
        {
            grid.Focus();
            // Row -1 selects the grid's new row, which is how the tests add a record.
            grid.CurrentCell = grid.Rows[row < 0 ? grid.NewRowIndex : row].Cells[column];
            // If the cell is not already editing, BeginEdit must succeed; it fails on a read-only
            // cell.
            Assert.True(grid.IsCurrentCellInEditMode || grid.BeginEdit(true));
            grid.EditingControl.Text = text;
            // Marking the cell dirty makes the grid take the editing control's text as a change.
            // EndEdit then commits it, and the test fails if the value cannot be committed.
            grid.NotifyCurrentCellDirty(true);
            Assert.True(grid.EndEdit());
        }

        static RibbonBarWrapper Bar(Form form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        static void Click(Form form, CommandBarControl button)
        {
            Ribbon.Click(form, button);
            Application.DoEvents();
        }

        static TForm Opened<TForm>() where TForm : Form
        {
            // Messages are pumped first so a window shown by the last click is already in
            // OpenForms; the newest window of the type is returned.
            Application.DoEvents();
            return Application.OpenForms.OfType<TForm>().Last();
        }

        /// <summary>Waits for a list to finish loading, as the user sees it before working in it.</summary>
        static void Loaded(DataListUserControl list)
        {
            var end = DateTime.Now.AddSeconds(30);
            // Unlike the main window tests, a list still loading after 30 seconds does not fail
            // the test here; the test goes on with whatever has been cached.
            while (list.IsBusy && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
        }

        /// <summary>Waits for a list to finish loading and selects the row of this Id.</summary>
        static void Select(DataListUserControl list, int id)
        {
            Loaded(list);
            var cache = (IList)list.GetType().GetProperty("Cache").GetValue(list, null);
            var view = TestApp.Field<ListView>(list, "listView");
            view.SelectedIndices.Clear();
            // The selection is cleared first. If no cached row has the Id, nothing is selected and
            // no error is raised.
            for (int i = 0; i < cache.Count; i++)
                if (((IEntity)cache[i]).Id == id)
                    view.SelectedIndices.Add(i);
        }

        static T Insert<T>(T entity) where T : class
        {
            using (var dc = TestApp.Db())
            {
                // GetTable<T> lets one helper insert any entity type. Callers read generated keys,
                // such as pst.Id, from the returned entity.
                dc.GetTable<T>().InsertOnSubmit(entity);
                dc.SubmitChanges();
            }
            return entity;
        }

        /// <summary>The editing control in this row of an EntityItemUserControl.</summary>
        static Control Row(Control item, int row)
        {
            // Rows count from 0, and column 1 of fieldsPanel holds each row's editor.
            return TestApp.Field<TableLayoutPanel>(item, "fieldsPanel").GetControlFromPosition(1, row);
        }

        /// <summary>Types into the box as a user does: it has the focus while its text changes.</summary>
        static void Type(Control box, string text)
        {
            box.Focus();
            box.Text = text;
        }

        /// <summary>Shows the record that matches in a DataItemListUserControl window, as a click in its list does.</summary>
        static void Show(DataItemListUserControl list, Func<object, bool> item)
        {
            var box = TestApp.Field<ListBox>(list, "listBox");
            // Single throws unless exactly one item matches, so an ambiguous or missing match
            // fails the test.
            box.SelectedItem = box.Items.Cast<object>().Single(item);
            Application.DoEvents();
        }

        /// <summary>Starts the program again (fresh caches) and logs on as this user through the logon window.</summary>
        static void LogOnAs(string name, string password)
        {
            // The site Id is read before the reset and written back after it, so the new session
            // works on the same site. The licence is rebuilt from that site's edition.
            int site = SiteId;
            Ui.Run(() =>
            {
                TestApp.Reset(TestApp.ConnectionString);
                Settings.Default.CurrentSiteId = site;
                Core.Licence = new Licence { ProductEditionKey = Program.CurrentSite.Edition };
                // The handler is registered before Program.Login, which shows LogonForm.
                Dialogs.Handle<LogonForm>(f =>
                {
                    TestApp.Field<TextBox>(f, "userNameTextBox").Text = name;
                    TestApp.Field<TextBox>(f, "passwordTextBox").Text = password;
                    TestApp.Field<Button>(f, "okButton").PerformClick();
                });
                Program.Login();
                // The thread's principal must carry the user name, which shows the logon went
                // through.
                Assert.Equal(name, Thread.CurrentPrincipal.Identity.Name);
            });
        }

        static bool HasTab(MainForm main, string caption)
        {
            // A tab counts as present when the ribbon bar finds a control with this caption.
            return Ribbon.Bar(main).Find(caption) != null;
        }

        /// <summary>Sets a permission as the property grid does.</summary>
        static System.ComponentModel.PropertyDescriptor Permission(object settings, string name)
        {
            // The descriptor is the one a PropertyGrid uses, so IsReadOnly and SetValue behave as
            // they do in the grid.
            return System.ComponentModel.TypeDescriptor.GetProperties(settings)[name];
        }

        [Fact]
        public void TaxProfilesAreAddedEditedAndNotDeletedWhileUsed()
        {
            TestApp.BehindGate();
            int used;
            using (var dc = TestApp.Db())
                used = dc.Sites.Single(p => p.Id == SiteId).Setting.TaxProfile.Id;
            Manage<TaxProfileListForm>(r => r.TaxProfileListManagementButton, list =>
            {
                var control = TestApp.Field<TaxProfileListUserControl>(list, "taxProfileListUserControl1");
                Loaded(control);
                Click(list, Bar(list).NewEntityButton);
                var form = Opened<TaxProfileForm>();
                var item = TestApp.Field<TaxProfileUserControl>(form, "dataItemUserControl");
                TestApp.Field<TextBox>(item, "nameTextBox").Text = "Exempt";
                Click(form, Bar(form).SaveQuickAccessButton);
                // Saving with a name but no tax 1 name is refused with this message, and the form
                // stays open for the missing fields.
                Assert.Equal("Tax 1 Name cannot be empty.", Dialogs.Messages.Last());
                TestApp.Field<TextBox>(item, "tax1NameTextBox").Text = "GST";
                TestApp.Field<TextBox>(item, "tax1RateTextBox").Text = "5";
                Click(form, Bar(form).SaveAndCloseEntityButton);
                // Save and Close puts the new profile in the list's cache.
                var added = control.Cache.Single(p => p.Name == "Exempt");

                Select(control, added.Id);
                // Edit opens the selected profile in a new TaxProfileForm; a rate of 0 must come
                // back as 0 in the cache.
                control.Edit();
                form = Opened<TaxProfileForm>();
                TestApp.Field<TextBox>(TestApp.Field<TaxProfileUserControl>(form, "dataItemUserControl"), "tax1RateTextBox").Text = "0";
                Click(form, Bar(form).SaveAndCloseEntityButton);
                Assert.Equal(0d, control.Cache.Single(p => p.Id == added.Id).Tax1Rate);

                Select(control, used);
                // Each delete asks for confirmation, answered Yes in advance. The used profile is
                // refused with a message, and the new one is removed.
                Dialogs.Answer(DialogResult.Yes);
                Click(list, Bar(list).DeleteEntityButton);
                Assert.EndsWith("is used in settings and cannot be deleted.", Dialogs.Messages.Last());
                Select(control, added.Id);
                Dialogs.Answer(DialogResult.Yes);
                Click(list, Bar(list).DeleteEntityButton);
                Assert.DoesNotContain(control.Cache, p => p.Name == "Exempt");
            });
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { used }, dc.TaxProfiles.Where(p => p.SiteId == SiteId).Select(p => p.Id).ToArray());
        }
        [Fact]
        public void SalesCategoriesAreAddedAndNotDeletedWhileUsed()
        {
            TestApp.BehindGate();
            int used;
            using (var dc = TestApp.Db())
            {
                var category = new SalesCategory { SiteId = SiteId, Name = "Rentals", Tax1 = true };
                dc.SalesCategories.InsertOnSubmit(category);
                // Rentals is put in use by an other item that references it.
                dc.OtherItems.InsertOnSubmit(new OtherItem { SiteId = SiteId, Name = "Trailer", SalesCategory = category });
                dc.SubmitChanges();
                used = category.Id;
            }
            Manage<SalesCategoryListForm>(r => r.SalesCategoriesManagementButton, list =>
            {
                var control = TestApp.Field<SalesCategoryListUserControl>(list, "salesCategoryListUserControl1");
                Loaded(control);
                Click(list, Bar(list).NewEntityButton);
                var form = Opened<SalesCategoryForm>();
                var item = TestApp.Field<SalesCategoryUserControl>(form, "dataItemUserControl");
                // Editors are reached by their row in the fields panel. With the checkbox in row 2
                // cleared, the final check expects a margin of 35, Tax1 true and Tax2 false.
                Row(item, 0).Text = "Tyres";
                ((CheckBox)Row(item, 2)).Checked = false;
                Type(Row(item, 4), "35");
                Click(form, Bar(form).SaveAndCloseEntityButton);
                Assert.Contains(control.Cache, p => p.Name == "Tyres");

                Select(control, used);
                Dialogs.Answer(DialogResult.Yes);
                Click(list, Bar(list).DeleteEntityButton);
                // Deleting the used category is refused, so the category is still in the table
                // afterwards.
                Assert.Equal("'Rentals' is used by one or more items and cannot be deleted.", Dialogs.Messages.Last());
            });
            using (var dc = TestApp.Db())
            {
                var tyres = dc.SalesCategories.Single(p => p.Name == "Tyres");
                Assert.Equal(new object[] { SiteId, 35d, true, false }, new object[] { tyres.SiteId, tyres.Margin, tyres.Tax1, tyres.Tax2 });
                Assert.True(dc.SalesCategories.Any(p => p.Id == used));
            }
        }

        [Fact]
        public void CreditCardsAreAddedAndNotDeletedWhileUsed()
        {
            TestApp.BehindGate();
            using (var dc = TestApp.Db())
            {
                var card = new CreditCard { SiteId = SiteId, Name = "Visa" };
                // Visa is put in use by an A/R transaction, which has a new customer and the
                // site's first payment and transaction types.
                dc.GetTable<TransactionArHeader>().InsertOnSubmit(new TransactionArHeader { SiteId = SiteId, CreditCard = card, Amount = 10m, TransactionDate = DateTime.Today,
                    Customer = new Customer { SiteId = SiteId, FirstName = "Ann", LastName = "Lee" },
                    PaymentTypeId = dc.GetTable<PaymentType>().First(p => p.SiteId == SiteId).Id, TransactionTypeId = dc.GetTable<TransactionType>().First(p => p.SiteId == SiteId).Id });
                dc.SubmitChanges();
            }
            Manage<CreditCardListForm>(r => r.CreditCardListManagementButton, list =>
            {
                var control = TestApp.Field<DataItemListUserControl>(list, "dataItemListUserControl1");
                var item = (CreditCardUserControl)control.ItemControl;
                Click(list, Bar(list).NewEntityButton);
                // Saving an empty name is refused with the NameCannotBeEmpty resource text.
                Click(list, Bar(list).SaveQuickAccessButton);
                Assert.Equal(Resources.NameCannotBeEmpty, Dialogs.Messages.Last());
                TestApp.Field<TextBox>(item, "nameTextBox").Text = "Amex";
                TestApp.Field<TextBox>(item, "discountRateTextBox").Text = "2.5";
                Click(list, Bar(list).SaveQuickAccessButton);
                // The list is in name order, Amex before Visa.
                Assert.Equal(new[] { "Amex", "Visa" }, TestApp.Field<ListBox>(control, "listBox").Items.Cast<CreditCard>().Select(p => p.Name));

                Show(control, p => ((CreditCard)p).Name == "Visa");
                Dialogs.Answer(DialogResult.Yes);
                Click(list, Bar(list).DeleteEntityButton);
                Assert.Equal("'Visa' is used in one or more A/R payments and cannot be deleted.", Dialogs.Messages.Last());
            });
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { "Amex:2.5", "Visa:0" }, dc.CreditCards.Where(p => p.SiteId == SiteId).OrderBy(p => p.Name).ToList().Select(p => p.Name + ":" + p.DiscountRate));
        }
        [Fact]
        public void SiteOptionsAreSavedAndUsedByNewRecords()
        {
            TestApp.BehindGate();
            var pst = Insert(new TaxProfile { SiteId = SiteId, Name = "PST only", Tax1Name = "PST", Tax1Rate = 8 });
            Main((main, ribbon) =>
            {
                Open<OptionsForm>(main, ribbon.OptionsManagementButton, form =>
                {
                    var general = TestApp.Field<OptionsGeneralUserControl>(form, "dataItemUserControl");
                    var taxProfile = TestApp.Field<ComboBox>(general, "defaultTaxProfileIdComboBox");
                    taxProfile.Focus();
                    // The combo takes the focus before its item changes, as it does when the user
                    // picks an item.
                    taxProfile.SelectedItem = taxProfile.Items.Cast<TaxProfile>().Single(p => p.Id == pst.Id);
                    Type(TestApp.Field<TextBox>(general, "defaultProvinceTextBox"), "BC");
                    Type(TestApp.Field<TextBox>(general, "defaultGrossMarginTextBox"), "42");
                    var numbering = TestApp.Field<PropertyGrid>(form, "numberingPropertyGrid").SelectedObject;
                    // Numbering is set through the property grid's object, with prefix RO- and
                    // current number 500. After saving, the next order number must be RO-0501: one
                    // past 500, written with four digits.
                    System.ComponentModel.TypeDescriptor.GetProperties(numbering)["OrderPrefix"].SetValue(numbering, "RO-");
                    System.ComponentModel.TypeDescriptor.GetProperties(numbering)["CurrentOrderNumber"].SetValue(numbering, 500);

                    // Each handler is registered just before the button that opens its dialog, so
                    // they run in this order.
                    Dialogs.Handle<ResourceSchedulesForm>(f =>
                    {
                        TestApp.Field<Button>(f, "addButton").PerformClick();
                        var grid = TestApp.Field<DataGridView>(f, "dataGridView");
                        Type(grid, grid.CurrentCell.RowIndex, "Name", "Bay 9");
                        TestApp.Field<Button>(f, "okButton").PerformClick();
                    });
                    TestApp.Field<Button>(general, "resourcesButton").PerformClick();
                    Dialogs.Handle<DocumentTypesForm>(f =>
                    {
                        Type(TestApp.Field<DataGridView>(f, "dataGridView"), 0, "OrderText", "Work Order");
                        TestApp.Field<Button>(f, "okButton").PerformClick();
                    });
                    TestApp.Field<Button>(general, "documentTypesButton").PerformClick();
                    Dialogs.Handle<DisclaimersForm>(f =>
                    {
                        TestApp.Field<Button>(f, "addButton").PerformClick();
                        TestApp.Field<Button>(f, "okButton").PerformClick();
                        // OK on a disclaimer with an empty description is refused, and the dialog
                        // stays open for the edits that follow.
                        Assert.Equal("Description cannot be empty.", Dialogs.Messages.Last());
                        var grid = TestApp.Field<DataGridView>(f, "dataGridView");
                        grid.CurrentCell = grid[0, 0];
                        Assert.True(grid.BeginEdit(true));
                        ((ComboBox)grid.EditingControl).SelectedIndex = 2;
                        grid.NotifyCurrentCellDirty(true);
                        Type(grid, 0, "Description", "Parts are warranted for 90 days.");
                        TestApp.Field<Button>(f, "okButton").PerformClick();
                    });
                    TestApp.Field<Button>(general, "disclaimersButton").PerformClick();
                    Click(form, Bar(form).SaveAndCloseEntityButton);
                    // A successful save hides the options window.
                    Assert.False(form.Visible);
                });
                Ribbon.Click(main, Resources.CustomersTabText);
                Click(main, ribbon.NewCustomerButton);
                var customer = TestApp.Field<CustomerUserControl>(Opened<CustomerForm>(), "dataItemUserControl").Customer;
                // A new customer must take the default tax profile and province just saved.
                Assert.Equal(new object[] { pst.Id, "BC" }, new object[] { customer.TaxProfileId, customer.Province });
            });
            Assert.Equal("RO-0501", new CompanyControls(TestApp.ConnectionString, SiteId).NextDocumentNumber(OrderDocumentType.Order));
            using (var dc = TestApp.Db())
            {
                Assert.Equal(42d, dc.Sites.Single(p => p.Id == SiteId).Setting.DefaultGrossMargin);
                Assert.True(dc.GetTable<ResourceSchedule>().Any(p => p.SiteId == SiteId && p.Name == "Bay 9"));
                Assert.True(dc.GetTable<DocumentType>().Any(p => p.SiteId == SiteId && p.OrderText == "Work Order"));
                Assert.Equal((int)OrderDocumentType.Invoice, dc.GetTable<Disclaimer>().Single(p => p.SiteId == SiteId).DocumentTypeId);
            }
        }

        [Fact]
        public void CustomFieldNamesBecomeTheLabelsOfTheEditors()
        {
            TestApp.BehindGate();
            Main((main, ribbon) =>
            {
                Open<CustomFieldManagerForm>(main, ribbon.CustomFieldsManagementButton, form =>
                {
                    var grid = TestApp.Field<DataGridView>(form, "dataGridView");
                    // The row for the Customers table is found through its bound CustomField.
                    int row = grid.Rows.Cast<DataGridViewRow>().Single(p => ((CustomField)p.DataBoundItem).TableName == "Customers").Index;
                    Type(grid, row, "CustomField2", "Fleet No");
                    TestApp.Field<Button>(form, "okButton").PerformClick();
                });
                Ribbon.Click(main, Resources.CustomersTabText);
                Click(main, ribbon.NewCustomerButton);
                var customer = TestApp.Field<CustomerUserControl>(Opened<CustomerForm>(), "dataItemUserControl");
                Assert.Equal("Fleet No:", TestApp.Field<Label>(customer, "customField2Label").Text);
                // Only the named field's text box is shown; fields 1 and 3 stay hidden.
                Assert.Equal(new[] { false, true, false }, new[] { 1, 2, 3 }.Select(i => TestApp.Field<TextBox>(customer, "customField" + i + "TextBox").Visible));
            });
        }
        [Fact]
        public void LabourItemsAndSubItemsAreAddedInTheGridsAndUsedItemsAreKept()
        {
            TestApp.BehindGate();
            decimal rate;
            using (var dc = TestApp.Db())
            {
                var setting = dc.Sites.Single(p => p.Id == SiteId).Setting;
                // The default rate of 95 is what the new subitem's amount is checked against.
                setting.DefaultLabourRate = rate = 95m;
                var oil = new LabourItem { SiteId = SiteId, Code = "OIL", Description = "Oil change", SalesCategoryId = setting.LabourSalesCategoryId.Value };
                // OIL gets a subitem so that its delete is refused later.
                oil.LabourSubItems.Add(new LabourSubItem { SiteId = SiteId, Description = "Synthetic", AllowedHours = 0.5, Amount = 60m });
                dc.LabourItems.InsertOnSubmit(oil);
                dc.SubmitChanges();
            }
            Manage<LabourItemsForm>(r => r.LabourListManagementButton, form =>
            {
                var labour = TestApp.Field<LabourUserControl>(form, "dataItemUserControl");
                var items = TestApp.Field<DataGridView>(labour, "labourItemDataGridView");
                var subItems = TestApp.Field<DataGridView>(labour, "labourSubItemsDataGridView");
                // Typing in the new row creates BRK, and its description goes on the row that
                // became current.
                Type(items, -1, "labourItemCodeColumn", "BRK");
                Type(items, items.CurrentCell.RowIndex, "labourItemDescriptionColumn", "Brakes");
                // The subitem is typed with only a description, into the subitems of the current
                // item.
                Type(subItems, -1, "labourSubItemDescriptionColumn", "Front pads");
                items.Focus();
                // An edit begun on the new row and then cancelled must not leave a record; the
                // final check expects no labour item with a null or empty code.
                items.CurrentCell = items[0, items.NewRowIndex];
                Assert.True(items.BeginEdit(true));
                items.EditingControl.Text = "X";
                items.NotifyCurrentCellDirty(true);
                items.CancelEdit();
                items.CurrentCell = items[0, 0];
                Application.DoEvents();

                // The new row's DataBoundItem is null, so ?? replaces it with an empty LabourItem
                // whose Code never equals OIL.
                int oil = items.Rows.Cast<DataGridViewRow>().Single(p => ((LabourItem)p.DataBoundItem ?? new LabourItem()).Code == "OIL").Index;
                items.CurrentCell = items[0, oil];
                items.Rows[oil].Selected = true;
                // Sends the Delete key to the grid's own key handling, invoked by reflection
                // because the method is non-public.
                typeof(DataGridView).GetMethod("ProcessDataGridViewKey", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(items, new object[] { new KeyEventArgs(Keys.Delete) });
                Assert.Equal("'OIL - Oil change' has subitems and cannot be deleted.", Dialogs.Messages.Last());
                Click(form, Bar(form).SaveAndCloseEntityButton);
                Assert.False(form.Visible);
            });
            using (var dc = TestApp.Db())
            {
                var brakes = dc.LabourItems.Single(p => p.Code == "BRK");
                Assert.Equal(dc.Sites.Single(p => p.Id == SiteId).Setting.LabourSalesCategoryId, brakes.SalesCategoryId);
                // The subitem must be stored with 1 allowed hour and an amount of 95, the default
                // labour rate, formatted without decimals for the comparison.
                Assert.Equal("Front pads 1 95", string.Join(" ", brakes.LabourSubItems.Select(p => p.Description + " " + p.AllowedHours + " " + p.Amount.ToString("0"))));
                Assert.True(dc.LabourItems.Any(p => p.Code == "OIL"));
                Assert.False(dc.LabourItems.Any(p => p.Code == null || p.Code == ""));
            }
        }
        [Fact]
        public void UsersAreAddedWithThePasswordRulesAndTheirRoleDecidesTheirTabs()
        {
            TestApp.BehindGate();
            Manage<UserListForm>(r => r.UserListManagementButton, list =>
            {
                var control = TestApp.Field<DataItemListUserControl>(list, "dataItemListUserControl1");
                var user = (UserUserControl)control.ItemControl;
                // The admin's lock box is disabled, and deleting admin is refused as a system
                // item.
                Assert.False(TestApp.Field<CheckBox>(user, "lockedCheckBox").Enabled);
                Dialogs.Answer(DialogResult.Yes);
                Click(list, Bar(list).DeleteEntityButton);
                Assert.Equal(string.Format(Resources.SystemItemCannotBeDeleted, "admin"), Dialogs.Messages.Last());

                Click(list, Bar(list).NewEntityButton);
                TestApp.Field<TextBox>(user, "nameTextBox").Text = "jane";
                var role = TestApp.Field<ComboBox>(user, "roleIdComboBox");
                role.Focus();
                role.SelectedItem = role.Items.Cast<Role>().Single(p => p.Name == Role.User);
                // Four tries: too short, failing the complexity rules, mismatched, and finally
                // valid. Each try is saved with a separate click.
                foreach (var passwords in new[] { new[] { "Short1", "Short1" }, new[] { "lowercase1", "lowercase1" }, new[] { "Secret123", "Secret124" }, new[] { "Secret123", "Secret123" } })
                {
                    TestApp.Field<TextBox>(user, "passwordTextBox").Text = passwords[0];
                    TestApp.Field<TextBox>(user, "confirmPasswordTextBox").Text = passwords[1];
                    Click(list, Bar(list).SaveQuickAccessButton);
                }
                // Skip(2) passes over the two messages recorded by the admin delete attempt.
                // Exactly three follow, so the valid fourth try records none.
                Assert.Equal(new[] { "Password should be 8 characters or more", "Password failed complexity rules", "Passwords do not match." }, Dialogs.Messages.Skip(2));
                // Once the user is saved, the name is read-only and the lock box is enabled.
                Assert.True(TestApp.Field<TextBox>(user, "nameTextBox").ReadOnly);
                Assert.True(TestApp.Field<CheckBox>(user, "lockedCheckBox").Enabled);
            });
            // Still logged on as admin, the Management tab is there.
            Main((main, ribbon) => Assert.True(HasTab(main, Resources.ManagementTabText)));
            LogOnAs("jane", "Secret123");
            Main((main, ribbon) =>
            {
                Assert.False(HasTab(main, Resources.ManagementTabText));
                Assert.True(HasTab(main, Resources.CustomersTabText));
            });
        }

        [Fact]
        public void RolesAreDuplicatedAndTheirPermissionsShowOrHideTabsAndButtons()
        {
            TestApp.BehindGate();
            Manage<RoleListForm>(r => r.RoleListManagementButton, list =>
            {
                var control = TestApp.Field<DataItemListUserControl>(list, "dataItemListUserControl1");
                var role = (RoleUserControl)control.ItemControl;
                Show(control, p => ((Role)p).Name == Role.User);
                var tabs = TestApp.Field<PropertyGrid>(role, "tabPropertyGrid").SelectedObject;
                // The built-in User role's Management tab permission is read-only, while the
                // copy's is editable.
                Assert.True(Permission(tabs, "ShowManagementTab").IsReadOnly);

                // Duplicate in the list's context menu makes User - Copy and shows it in the role
                // editor.
                TestApp.Field<ToolStripMenuItem>(list, "duplicateToolStripMenuItem").PerformClick();
                Assert.Equal("User - Copy", role.Role.FriendlyName);
                tabs = TestApp.Field<PropertyGrid>(role, "tabPropertyGrid").SelectedObject;
                Assert.False(Permission(tabs, "ShowManagementTab").IsReadOnly);
                Permission(tabs, "ShowManagementTab").SetValue(tabs, true);
                Permission(tabs, "ShowSuppliersTab").SetValue(tabs, false);
                var management = TestApp.Field<PropertyGrid>(role, "managementPropertyGrid").SelectedObject;
                Permission(management, "ManagementShowUsers").SetValue(management, true);
                Click(list, Bar(list).SaveQuickAccessButton);
                // A positive Id shows the copy was saved.
                Assert.Contains(TestApp.Field<ListBox>(control, "listBox").Items.Cast<Role>(), p => p.FriendlyName == "User - Copy" && p.Id > 0);
            });
            using (var dc = TestApp.Db())
            {
                // A user with the new role is written straight to the table, with SetPassword
                // applied before the insert.
                var user = new User { UserName = "jane", Role = dc.Roles.Single(p => p.FriendlyName == "User - Copy") };
                user.SetPassword("Secret123");
                dc.Users.InsertOnSubmit(user);
                dc.SubmitChanges();
            }
            LogOnAs("jane", "Secret123");
            Main((main, ribbon) =>
            {
                Assert.True(HasTab(main, Resources.ManagementTabText));
                Assert.False(HasTab(main, Resources.SuppliersTabText));
                // ManagementShowUsers enables the user list button for this role.
                Assert.True(ribbon.UserListManagementButton.Enabled);
            });
        }
        [Fact]
        public void AdditionalFeesAreAddedWithTheirCategoryAndDeletedInTheGrid()
        {
            TestApp.BehindGate();
            // Old levy exists first and is deleted in the grid, so only the new fee remains.
            Insert(new AdditionalFee { SiteId = SiteId, Name = "Old levy", Amount = 1m });
            string category = null;
            Manage<AdditionalFeeListForm>(r => r.AdditionalFeeListManagementButton, form =>
            {
                var grid = TestApp.Field<DataGridView>(form, "dataGridView");
                TestApp.Field<Button>(form, "addButton").PerformClick();
                int row = grid.CurrentCell.RowIndex;
                Type(grid, row, "Name", "Tire levy");
                Type(grid, row, "Amount", "4.50");
                grid.CurrentCell = grid.Rows[row].Cells["SalesCategoryId"];
                Assert.True(grid.BeginEdit(true));
                var combo = (ComboBox)grid.EditingControl;
                // The category combo's second entry is chosen, and its text is kept for the final
                // check.
                combo.SelectedIndex = 1;
                category = combo.Text;
                grid.NotifyCurrentCellDirty(true);
                Assert.True(grid.EndEdit());
                // Row 0 is Old levy, the only row before the add.
                grid.CurrentCell = grid.Rows[0].Cells["Name"];
                TestApp.Field<Button>(form, "deleteButton").PerformClick();
                TestApp.Field<Button>(form, "okButton").PerformClick();
                // OK closes the dialog with DialogResult.OK.
                Assert.Equal(DialogResult.OK, form.DialogResult);
            });
            using (var dc = TestApp.Db())
            {
                var fee = dc.GetTable<AdditionalFee>().Single(p => p.SiteId == SiteId);
                Assert.Equal(new object[] { "Tire levy", 4.5m, category }, new object[] { fee.Name, fee.Amount, fee.SalesCategory.Name });
            }
        }
        [Fact]
        public void PaidOutsAreEnteredWithPayeesOfferedAndDeletedOnlyWhereTheRoleAllows()
        {
            TestApp.BehindGate();
            Insert(new PaidOut { SiteId = SiteId, Payee = "Office Depot", Amount = 20m, Subtotal = 20m, TransactionDate = DateTime.Today.AddDays(-1) });
            Manage<PaidOutListForm>(r => r.PaidOutListManagementButton, list =>
            {
                var control = TestApp.Field<DataItemListUserControl>(list, "dataItemListUserControl1");
                var paidOut = (PaidOutUserControl)control.ItemControl;
                // The stored paid out's payee must already be offered in the payee box's
                // autocompletion list.
                Assert.Contains("Office Depot", TestApp.Field<TextBox>(paidOut, "payeeTextBox").AutoCompleteCustomSource.Cast<string>());
                Click(list, Bar(list).NewEntityButton);
                Click(list, Bar(list).SaveQuickAccessButton);
                Assert.Equal("Payee cannot be empty.", Dialogs.Messages.Last());
                TestApp.Field<TextBox>(paidOut, "payeeTextBox").Text = "Coffee Co";
                // Amounts are typed with thousands separators and must be stored as plain numbers.
                TestApp.Field<TextBox>(paidOut, "subtotalTextBox").Text = "1,000.00";
                TestApp.Field<TextBox>(paidOut, "tax1TextBox").Text = "130";
                // The box is emptied before the amount is typed: the paid out keeps its value meanwhile.
                foreach (var text in new[] { "", "-", "1,130.00" })
                    Type(TestApp.Field<TextBox>(paidOut, "amountTextBox"), text);
                Click(list, Bar(list).SaveQuickAccessButton);

                Show(control, p => ((PaidOut)p).Payee == "Office Depot");
                Assert.Equal("Office Depot", paidOut.PaidOut.Payee);
                Dialogs.Answer(DialogResult.Yes);
                Click(list, Bar(list).DeleteEntityButton);
                Assert.Equal(new[] { "Coffee Co" }, TestApp.Field<ListBox>(control, "listBox").Items.Cast<PaidOut>().Select(p => p.Payee));
            });
            // The whole dialog records only two messages: the empty payee and the delete
            // confirmation.
            Assert.Equal(new[] { "Payee cannot be empty.", Resources.ConfirmDeleteItemText }, Dialogs.Messages);
            using (var dc = TestApp.Db())
            {
                var paidOut = dc.PaidOuts.Single();
                // The stored values are the typed ones: a subtotal of 1,000, tax 1 of 130 and an
                // amount of 1,130.
                Assert.Equal(new object[] { 1000m, 130m, 1130m }, new object[] { paidOut.Subtotal, paidOut.Tax1, paidOut.Amount });
                // The admin's role loses the delete permission; after logging on again, the paid
                // out list's delete button must be hidden.
                dc.Users.Single(p => p.UserName == "admin").Role.PaidOutsCanDelete = false;
                dc.SubmitChanges();
            }
            LogOnAs("admin", "admin");
            Manage<PaidOutListForm>(r => r.PaidOutListManagementButton, list => Assert.False(Bar(list).DeleteEntityButton.Visible));
        }
    }
}
