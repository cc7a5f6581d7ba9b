/*
 * Drives the customer, accounts receivable and service item windows end to end and checks what
 * they store. Each test first inserts its rows directly, using helpers that open and dispose their
 * own data context per row. It then opens MainForm or a record window, clicks ribbon buttons and
 * types into private controls reached by field name or data binding. Dialogs.Handle and
 * Dialogs.Answer are registered before the click that brings up the dialog, and the tests assert
 * on the texts collected in Dialogs.Messages. Afterwards a fresh context reads back the saved
 * rows. All inserts use the current site's id and default tax profile, which the constructor reads
 * once per test.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Reporting;
using XtremeCommandBars;
using Xunit;

namespace MelriVio.Tests
{
    /// <summary>Jobs 36-44: customers, accounts receivable and service items, through the main window and the record windows.</summary>
    public class CustomerTests
    {
        /// <summary>
        /// Set once per test instance in the constructor and used for every row the helpers insert.
        /// </summary>
        readonly int siteId, taxProfileId;

        /// <summary>
        /// TestApp.BehindGate runs before the settings and the database are read.
        /// </summary>
        public CustomerTests()
        {
            TestApp.BehindGate();
            siteId = Properties.Settings.Default.CurrentSiteId;
            // Value throws if the current site has no default tax profile, so every test needs
            // one.
            using (var dc = TestApp.Db())
                taxProfileId = dc.Sites.Single(p => p.Id == siteId).Setting.DefaultTaxProfileId.Value;
        }

        /// <summary>
        /// Inserts and submits in a context of its own and returns the same object. Callers use its
        /// Id right away, after SubmitChanges has filled it in.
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

        /// <summary>
        /// The defaults of price level 1 and the site tax profile let the record pass the
        /// one-price-level rule. The optional callback changes the customer before it is inserted.
        /// </summary>
        Customer NewCustomer(string last, Action<Customer> set = null)
        {
            var c = new Customer { SiteId = siteId, FirstName = "Ann", LastName = last, PriceLevel1 = true, TaxProfileId = taxProfileId };
            if (set != null) set(c);
            return Add(c);
        }

        /// <summary>
        /// The plate is "P" plus the owner's id, so items of one customer share a plate.
        /// </summary>
        ServiceItem NewItem(int customerId, string make = "Ford", string model = "F150")
        {
            return Add(new ServiceItem { SiteId = siteId, CustomerId = customerId, Make = make, Model = model, PlateNumber = "P" + customerId });
        }

        /// <summary>
        /// An open charge: the balance equals the amount, and the date is daysAgo days before
        /// today. The reference carries the amount, e.g. 100m gives "INV-100" and 80m gives
        /// "INV-80", which the receipt and history checks expect.
        /// </summary>
        TransactionArHeader Charge(int customerId, decimal amount, int daysAgo)
        {
            return Add(new TransactionArHeader
            {
                SiteId = siteId, CustomerId = customerId, Amount = amount, CurrentBalance = amount, TransactionDate = DateTime.Today.AddDays(-daysAgo),
                Reference = "INV-" + amount, TransactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Charge), PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Charge)
            });
        }

        /// <summary>
        /// Reads the form's private ribbonBar field, so this works for any form that has one.
        /// </summary>
        static RibbonBarWrapper Bar(Form form)
        {
            return TestApp.Field<RibbonBarWrapper>(form, "ribbonBar");
        }

        /// <summary>
        /// Pumps the message loop after the click so that work posted by the handler runs before
        /// the test goes on.
        /// </summary>
        static void Click(Form form, Func<RibbonBarWrapper, CommandBarControl> button)
        {
            Ribbon.Click(form, button(Bar(form)));
            Application.DoEvents();
        }

        /// <summary>
        /// OpenForms keeps opening order, so Last is the window of that type opened most recently.
        /// </summary>
        static T Window<T>() where T : Form
        {
            return Application.OpenForms.OfType<T>().Last();
        }

        /// <summary>The main window on the tab, with the rows of these ids selected in its list once loaded.</summary>
        static MainForm Main(Func<RibbonBarWrapper, RibbonTab> tab, string list = null, params int[] select)
        {
            var main = new MainForm { Size = new Size(1100, 700) };
            main.Show();
            Application.DoEvents();
            // The tab is clicked by its caption.
            Ribbon.Click(main, tab(Bar(main)).Caption);
            if (list == null)
                return main;
            var control = TestApp.Field<DataListUserControl>(main, list);
            // Pumps messages for at most 20 seconds while the list loads; after that the test goes
            // on with whatever has loaded.
            for (var until = DateTime.Now.AddSeconds(20); control.IsBusy && DateTime.Now < until; )
                Application.DoEvents();
            // Cache is read by reflection because only the base DataListUserControl type is known
            // here. Selecting by cache index assumes list row i shows cache item i.
            var cache = ((System.Collections.IList)control.GetType().GetProperty("Cache").GetValue(control, null)).Cast<IEntity>().ToList();
            foreach (int id in select)
                TestApp.Field<ListView>(control, "listView").SelectedIndices.Add(cache.FindIndex(p => p.Id == id));
            return main;
        }

        /// <summary>
        /// Calls a protected Control handler such as OnClick or OnValidated by name, so its event
        /// fires as if the user had acted.
        /// </summary>
        static void Raise(Control control, string method)
        {
            typeof(Control).GetMethod(method, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(control, new object[] { EventArgs.Empty });
        }

        static void Ok(Form form)
        {
            // Single fails the test unless exactly one button reads OK.
            Descendants(form).OfType<Button>().Single(b => b.Text == "OK").PerformClick();
        }

        /// <summary>
        /// Depth first: each control comes before its own children.
        /// </summary>
        static System.Collections.Generic.IEnumerable<Control> Descendants(Control owner)
        {
            return owner.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c)));
        }

        /// <summary>The editor bound to this property in a record window built of captioned fields.</summary>
        static T Field<T>(Control owner, string property) where T : Control
        {
            // Unlike TestApp.Field, this matches on the first data binding's member rather than on
            // a field name. The search is depth first, and the result is null when nothing
            // matches.
            foreach (Control c in owner.Controls)
            {
                if (c is T && c.DataBindings.Count > 0 && c.DataBindings[0].BindingMemberInfo.BindingMember == property)
                    return (T)c;
                var found = Field<T>(c, property);
                if (found != null)
                    return found;
            }
            return null;
        }

        [Fact]
        public void NewCustomerTakesTheSiteDefaultsAndIsSavedOnlyWithALastNameAndOnePriceLevel()
        {
            // Renames the first custom customer field, so the window's label should show it with a
            // colon.
            Add(new CustomField { SiteId = siteId, TableName = "Customers", CustomField1 = "Fleet No" });
            string picture = Path.Combine(Path.GetTempPath(), "customer-400x200.png");
            // A 400×200 image: the longer side is horizontal.
            using (var image = new Bitmap(400, 200))
                image.Save(picture, System.Drawing.Imaging.ImageFormat.Png);
            int id = 0;
            Ui.Run(() =>
            {
                var main = Main(r => r.CustomersTab);
                Click(main, r => r.NewCustomerButton);
                var form = Window<CustomerForm>();
                var control = (CustomerUserControl)form.DataItemControl;
                Assert.True(control.Customer.PriceLevel1);
                Assert.Equal(Program.CurrentSite.Setting.DefaultTaxProfileId, control.Customer.TaxProfileId);
                Assert.Equal("Fleet No:", TestApp.Field<Label>(control, "customField1Label").Text);

                // A business has one name field, which holds the last name.
                var type = TestApp.Field<ComboBox>(control, "customerTypeComboBox");
                // The type combo has focus while its value changes and then loses it to the phone
                // box, as when a user picks and moves on.
                type.Focus();
                type.SelectedValue = (int)CustomerType.Business;
                TestApp.Field<TextBox>(control, "phone1TextBox").Focus();
                Assert.True(TestApp.Field<TextBox>(control, "nameTextBox").Visible);
                Assert.False(TestApp.Field<TextBox>(control, "firstNameTextBox").Visible);
                TestApp.Field<TextBox>(control, "phone1TextBox").Text = "555-1234";
                TestApp.Field<TextBox>(control, "cityTextBox").Text = "Ottawa";
                TestApp.Field<TextBox>(control, "defaultLabourTextBox").Text = "85";
                TestApp.Field<CheckBox>(control, "taxExemptCheckBox").Checked = true;
                TestApp.Field<TextBox>(control, "customField1TextBox").Text = "F-7";
                // The business name box is still empty, so the first save is refused.
                Click(form, r => r.SaveQuickAccessButton);
                Assert.Equal("Last name cannot be empty.", Dialogs.Messages.Last());
                TestApp.Field<TextBox>(control, "nameTextBox").Text = "Acme Towing";
                // Levels 1 and 2 are now both ticked, so the second save is refused for price
                // level. Unticking level 1 then leaves only level 2.
                TestApp.Field<CheckBox>(control, "priceLevel2CheckBox").Checked = true;
                Click(form, r => r.SaveQuickAccessButton);
                Assert.Equal("Please select only one price level.", Dialogs.Messages.Last());
                TestApp.Field<CheckBox>(control, "priceLevel1CheckBox").Checked = false;

                // The picture is scaled so its longer side is 96 px.
                Dialogs.Handle<Form>(f =>
                {
                    // The handler fills the file name into the dialog's own combo box and presses
                    // its Open button. It is registered before the picture box is clicked.
                    var dialog = TestApp.Field<OpenFileDialog>(control, "openPictureDialog");
                    TestApp.Field<ComboBox>(dialog, "fileNameComboBox").Text = picture;
                    TestApp.Field<Button>(dialog, "openSaveButton").PerformClick();
                });
                Raise(TestApp.Field<PictureBox>(control, "pictureBox1"), "OnClick");
                // Save and close hides the form; the control still holds the new id afterwards.
                Click(form, r => r.SaveAndCloseEntityButton);
                id = control.Id;
                Assert.False(form.Visible);
                // The list shows the new customer.
                Assert.Contains(TestApp.Field<CustomerListUserControl>(main, "customerListUserControl1").Cache, p => p.Id == id);
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                var c = dc.Customers.Single(p => p.Id == id);
                // The level-1 default was unticked and level 2 kept. The labour box is stored as
                // LabourAmount and the exempt box as Tax1Exempt.
                Assert.Equal(new object[] { "Acme Towing", CustomerType.Business, "555-1234", "Ottawa", 85m, true, "F-7", false, true },
                    new object[] { c.LastName, c.CustomerType, c.Phone1, c.City, c.LabourAmount, c.Tax1Exempt, c.CustomField1, c.PriceLevel1, c.PriceLevel2 });
                // 400×200 scaled by 96/400 = 0.24 gives 96×48.
                using (var image = Image.FromStream(new MemoryStream(c.PictureBytes)))
                    Assert.Equal(new Size(96, 48), image.Size);
            }
        }

        [Fact]
        public void OpenedCustomerShowsTheTabsTheRoleAllowsStartsItsRecordsAndSavesChanges()
        {
            var ann = NewCustomer("Lee", c => c.SendStatement = true);
            NewItem(ann.Id);
            int itemCustomer = 0, estimateCustomer = 0, paymentCustomer = 0;
            Ui.Run(() =>
            {
                // The role is changed before the customer window is built, so its appointments
                // page is left out of the tabs.
                Core.AuthenticatedUser.Role.CustomersShowAppointments = false;
                var main = Main(r => r.CustomersTab, "customerListUserControl1", ann.Id);
                Click(main, r => r.OpenCustomerButton);
                var form = Window<CustomerForm>();
                var control = (CustomerUserControl)form.DataItemControl;
                var tabs = TestApp.Field<TabControl>(control, "tabControl1");
                Assert.True(tabs.Visible);
                Assert.DoesNotContain(TestApp.Field<TabPage>(control, "appointmentsTabPage"), tabs.TabPages.Cast<TabPage>());
                // The page caption is the edition's word for a service item, plus the count, which
                // is 1 from the single NewItem call.
                Assert.Equal(EditionWrapper.GetValue(ValueKind.ServiceItem) + " (1)", TestApp.Field<TabPage>(control, "serviceItemsTabPage").Text);

                // Each record started from the customer window is checked for its customer id; the
                // ids are collected here and compared after the run.
                Click(form, r => r.NewServiceItemButton);
                var itemForm = Window<ServiceItemForm>();
                itemCustomer = ((ServiceItemUserControl)itemForm.DataItemControl).ServiceItem.CustomerId;
                itemForm.Close();
                Click(form, r => r.NewEstimateButton);
                var estimate = Window<OrderForm>();
                estimateCustomer = ((OrderUserControl)estimate.DataItemControl).OrderHeader.OrderDetailCustomer.CustomerId;
                estimate.Close();
                // The handler only records the payment form's customer; it presses no button.
                Dialogs.Handle<PaymentForm>(f => paymentCustomer = f.CustomerId);
                Click(form, r => r.AccountReceivablesPaymentButton);

                TestApp.Field<TextBox>(control, "cityTextBox").Text = "Kanata";
                Click(form, r => r.SaveAndCloseEntityButton);
                // The main list's cached row is refreshed after the save.
                Assert.Equal("Kanata", TestApp.Field<CustomerListUserControl>(main, "customerListUserControl1").Cache.Single(p => p.Id == ann.Id).City);
                main.Close();
            });
            // The service item, the estimate and the payment were all started for the opened
            // customer.
            Assert.Equal(new[] { ann.Id, ann.Id, ann.Id }, new[] { itemCustomer, estimateCustomer, paymentCustomer });
            using (var dc = TestApp.Db())
                Assert.Equal("Kanata", dc.Customers.Single(p => p.Id == ann.Id).City);
        }

        [Fact]
        public void ChargesTabListsTheAccountAndTheWindowClosesFromIt()
        {
            var ann = NewCustomer("Lee");
            var charge = Charge(ann.Id, 100m, 20);
            // A detail row for the charge, with the same amount, reference and date.
            Add(new TransactionArDetail { TransactionArHeaderId = charge.Id, Amount = 100m, Reference = "INV-100", TransactionDate = charge.TransactionDate, TransactionTypeId = charge.TransactionTypeId });
            Ui.Run(() =>
            {
                var main = Main(r => r.CustomersTab, "customerListUserControl1", ann.Id);
                Click(main, r => r.OpenCustomerButton);
                var form = Window<CustomerForm>();
                var control = (CustomerUserControl)form.DataItemControl;
                // Selecting the charges page shows the history control; column 3 holds the
                // reference in the header grid and the amount, formatted with two decimals, in the
                // detail grid.
                TestApp.Field<TabControl>(control, "tabControl1").SelectedTab = TestApp.Field<TabPage>(control, "chargesTabPage");
                var history = TestApp.Field<CustomerHistoryUserControl>(control, "customerHistoryUserControl1");
                Assert.Equal(new object[] { "INV-100", "100.00" }, new[] { TestApp.Field<DataGridView>(history, "historyDataGridView").Rows[0].Cells[3].Value,
                    TestApp.Field<DataGridView>(history, "detailDataGridView").Rows[0].Cells[3].Value });
                form.Close();
                main.Close();
            });
        }

        [Fact]
        public void DeleteRemovesOnlyCustomersNothingRefersTo()
        {
            // Six customers: only "Free" is referred to by nothing. The others are referred to by
            // an order, a service item, a checkout, an A/R charge and an appointment.
            var free = NewCustomer("Free");
            var order = NewCustomer("Order");
            Add(new OrderHeader { SiteId = siteId, DocumentNumber = "1", DocumentDate = DateTime.Today, StatusId = (int)OrderStatus.Open, DocumentTypeId = (int)OrderDocumentType.Order,
                OrderDetailCustomer = new OrderDetailCustomer { CustomerId = order.Id } });
            var item = NewCustomer("Item");
            NewItem(item.Id);
            var checkout = NewCustomer("Checkout");
            // The invoice's own customer is "Order"; "Checkout" is reached only through the
            // checkout row.
            var invoice = Add(new OrderHeader { SiteId = siteId, DocumentNumber = "2", DocumentDate = DateTime.Today, StatusId = (int)OrderStatus.Open, DocumentTypeId = (int)OrderDocumentType.Invoice,
                OrderDetailCustomer = new OrderDetailCustomer { CustomerId = order.Id } });
            Add(new OrderCheckoutDetail { OrderHeaderId = invoice.Id, CustomerId = checkout.Id, Amount = 5m, CheckoutDate = DateTime.Now, PaymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Cash) });
            var account = NewCustomer("Account");
            Charge(account.Id, 10m, 1);
            var booked = NewCustomer("Booked");
            Add(new Appointment { SiteId = siteId, CustomerId = booked.Id, Subject = "Tires", StartTime = DateTime.Today, EndTime = DateTime.Today.AddHours(1) });
            // The ids rise in insertion order, so Skip(1) drops only "Free", and the ordered
            // comparisons below rely on this.
            var all = new[] { free, order, item, checkout, account, booked }.Select(p => p.Id).ToArray();
            Ui.Run(() =>
            {
                var main = Main(r => r.CustomersTab, "customerListUserControl1", all);
                // A single Yes, given before the delete, for the confirmation.
                Dialogs.Answer(DialogResult.Yes);
                Click(main, r => r.DeleteCustomerButton);
                // Every customer but "Free" stays in the list.
                Assert.Equal(all.Skip(1), TestApp.Field<CustomerListUserControl>(main, "customerListUserControl1").Cache.Select(p => p.Id).OrderBy(p => p));
                main.Close();
            });
            // The list deletes from the last row up.
            Assert.Equal(new[] { "'Ann Booked' has one or more appointments", "'Ann Account' is used in one or more A/R payments",
                "'Ann Checkout' is used in one or more checkouts", "'Ann Item' has one or more service items", "'Ann Order' has one or more orders" },
                Dialogs.Messages.Skip(1).Select(m => m.Substring(0, m.IndexOf(" and cannot"))));
            // The database keeps the same five customers as the list.
            using (var dc = TestApp.Db())
                Assert.Equal(all.Skip(1), dc.Customers.Select(p => p.Id).OrderBy(p => p));
        }

        [Fact]
        public void PaymentPaysTheOldestChargesFirstWritesItsRowsAndShowsTheReceipt()
        {
            var ann = NewCustomer("Lee");
            // 100 charged 20 days ago and 80 charged 5 days ago.
            var older = Charge(ann.Id, 100m, 20);
            var newer = Charge(ann.Id, 80m, 5);
            ReportBase receipt = null;
            Ui.Run(() =>
            {
                var main = Main(r => r.CustomersTab, "customerListUserControl1", ann.Id);
                Dialogs.Handle<PaymentForm>(f =>
                {
                    // The amount starts at the whole open balance, 100 + 80 = 180.00.
                    Assert.Equal("180.00", TestApp.Field<TextBox>(f, "amountTextBox").Text);
                    var types = TestApp.Field<ComboBox>(f, "paymentTypeComboBox");
                    types.SelectedItem = types.Items.Cast<PaymentType>().Single(p => p.Name == "Cash");
                    TestApp.Field<TextBox>(f, "amountTextBox").Text = "150";
                    Ok(f);
                });
                // Answered Yes, after which a ReportForm is expected to be open.
                Dialogs.Answer(DialogResult.Yes);
                Click(main, r => r.AccountReceivablesPaymentButton);
                var report = Window<ReportForm>();
                receipt = report.Report;
                // Each viewer tab page holds a DataGridView whose DataSource is a DataTable; the
                // receipt's detail table is picked by name.
                var tables = report.Viewer.Controls.OfType<TabControl>().Single().TabPages.Cast<TabPage>().Select(p => (System.Data.DataTable)((DataGridView)p.Controls[0]).DataSource).ToList();
                // The receipt lists the charges the payment went to.
                Assert.Equal(new[] { "INV-100 100", "INV-80 50" }, tables.Single(t => t.TableName == "AccountsReceivableReceiptDetail").Rows.Cast<System.Data.DataRow>().Select(r => r["Reference"] + " " + r["Amount"]));
                report.Close();
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                var payment = dc.GetTable<TransactionArHeader>().Single(p => p.TransactionTypeId == TransactionTypeWrapper.GetId(TransactionTypeKind.Payment));
                // Payments are stored as negative amounts. The 150 is fully applied, so the
                // payment's own balance is 0.
                Assert.Equal(new object[] { -150m, 0m, PaymentTypeWrapper.GetId(PaymentTypeKind.Cash) }, new object[] { payment.Amount, payment.CurrentBalance, payment.PaymentTypeId });
                // 150 goes oldest first: all 100 of the older charge, then the remaining 50 to the
                // newer one.
                Assert.Equal(new[] { Tuple.Create(older.Id, -100m), Tuple.Create(newer.Id, -50m) },
                    payment.TransactionArDetails.OrderBy(p => p.Id).Select(p => Tuple.Create(p.RelatedTransactionArHeaderId.Value, p.Amount)));
                // The older charge is paid off and the newer one has 80 − 50 = 30 left, which
                // matches the account total 100 + 80 − 150.
                Assert.Equal(new[] { 0m, 30m }, new[] { older.Id, newer.Id }.Select(id => dc.GetTable<TransactionArHeader>().Single(p => p.Id == id).CurrentBalance));
                Assert.Equal(30m, dc.GetTable<TransactionArHeader>().Where(p => p.CustomerId == ann.Id).Sum(p => p.Amount));
                Assert.Equal(payment.Id, ((MelriVio.Reporting.CoreReports.Customer.Receipt)receipt).TransactionArHeaderId);
            }
        }

        [Fact]
        public void PaymentNeedsAnAmountAndKeepsWhatIsLeftOverAsACredit()
        {
            var ann = NewCustomer("Lee");
            var charge = Charge(ann.Id, 80m, 5);
            Ui.Run(() =>
            {
                Dialogs.Handle<PaymentForm>(f =>
                {
                    var amount = TestApp.Field<TextBox>(f, "amountTextBox");
                    // Zero is refused with a message and the dialog stays open for the second try.
                    amount.Text = "0";
                    Ok(f);
                    Assert.Equal("The amount must be more than zero.", Dialogs.Messages.Last());
                    amount.Text = "100";
                    Ok(f);
                });
                // Answered No, so no receipt is opened; the form is shown directly, without the
                // main window.
                Dialogs.Answer(DialogResult.No);
                Assert.Equal(DialogResult.OK, new PaymentForm { CustomerId = ann.Id }.ShowDialog());
            });
            using (var dc = TestApp.Db())
            {
                var rows = dc.GetTable<TransactionArHeader>().OrderBy(p => p.Id).ToList();
                // Paying 100 against the single 80 charge clears the charge and leaves −20 on the
                // payment as a credit.
                Assert.Equal(new[] { 80m, -100m }, rows.Select(p => p.Amount));
                Assert.Equal(new[] { 0m, -20m }, rows.Select(p => p.CurrentBalance));
                Assert.Equal(-80m, dc.GetTable<TransactionArDetail>().Single(p => p.RelatedTransactionArHeaderId == charge.Id).Amount);
            }
        }

        [Fact]
        public void InterestIsChargedAtTheSiteRateOnOverdueBalancesOfCustomersWhoPayIt()
        {
            // Only "Payer" has ChargeInterest set; "Exempt" keeps the default and is left out of
            // the list.
            var payer = NewCustomer("Payer", c => c.ChargeInterest = true);
            var exempt = NewCustomer("Exempt");
            Charge(payer.Id, 200m, 60);
            Charge(payer.Id, 50m, 3);
            Charge(exempt.Id, 200m, 60);
            Ui.Run(() =>
            {
                // Set on the in-memory site setting before the interest window opens.
                Program.CurrentSite.Setting.DefaultInterestRate = 1.5;
                var main = Main(r => r.CustomersTab);
                Dialogs.Handle<InterestForm>(f =>
                {
                    var rows = TestApp.Field<DataGridView>(f, "customersDataGridView").Rows.Cast<DataGridViewRow>();
                    // Only the 60-day charge is overdue; the 3-day one is not. Interest is 200 ×
                    // 1.5% = 3.00.
                    Assert.Equal(new[] { "Ann Payer 200.00 3.00" }, rows.Select(r => string.Join(" ", r.Cells[1].Value, r.Cells[2].Value, r.Cells[3].Value)));
                    Ok(f);
                });
                Dialogs.Answer(DialogResult.Yes);
                Click(main, r => r.AccountReceivablesInterestButton);
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                // The charges are dated days ago, so the only row dated today is the interest
                // charge.
                var interest = dc.GetTable<TransactionArHeader>().Single(p => p.TransactionDate == DateTime.Today);
                Assert.Equal(new object[] { payer.Id, 3m, 3m }, new object[] { interest.CustomerId, interest.Amount, interest.CurrentBalance });
            }
        }

        [Fact]
        public void BalanceForwardEntersOpeningBalancesAsARows()
        {
            var ann = NewCustomer("Lee");
            NewCustomer("Other");
            Ui.Run(() =>
            {
                var main = Main(r => r.ManagementTab);
                Dialogs.Handle<BalanceForwardForm>(f =>
                {
                    var grid = TestApp.Field<DataGridView>(f, "customersDataGridView");
                    // Rows are tagged with the customer id and column 3 holds the opening balance.
                    // "Other" gets no amount, so no row is written for that customer.
                    grid.Rows.Cast<DataGridViewRow>().Single(r => Equals(r.Tag, ann.Id)).Cells[3].Value = "250";
                    Ok(f);
                });
                Click(main, r => r.BalanceForwardButton);
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                // Single: only the customer with an entered amount gets a row.
                var row = dc.GetTable<TransactionArHeader>().Single();
                Assert.Equal(new object[] { ann.Id, 250m, 250m, TransactionTypeWrapper.GetId(TransactionTypeKind.BalanceForward), PaymentTypeWrapper.GetId(PaymentTypeKind.BalanceForward) },
                    new object[] { row.CustomerId, row.Amount, row.CurrentBalance, row.TransactionTypeId, row.PaymentTypeId });
            }
        }

        [Fact]
        public void NewServiceItemIsAddedForTheSelectedOwnerAndUpdated()
        {
            var ann = NewCustomer("Lee");
            var first = NewItem(ann.Id, "Subaru", "Outback");
            int id = 0;
            Ui.Run(() =>
            {
                // With the Subaru selected, the new item takes that item's owner.
                var main = Main(r => r.ServiceItemTab, "serviceItemListUserControl1", first.Id);
                Click(main, r => r.NewServiceItemButton);
                var form = Window<ServiceItemForm>();
                Assert.Equal("Ann Lee", Field<TextBox>(form, "Customer.FullName").Text);
                Field<TextBox>(form, "Make").Text = "Honda";
                Field<TextBox>(form, "Model").Text = "Civic";
                Field<TextBox>(form, "PlateNumber").Text = "ABC 123";
                Field<TextBox>(form, "SerialNumber").Text = "VIN1";
                var counter = Field<TextBox>(form, "Counter");
                // Counter and InspectionDue are focused before typing, and focus moves back to
                // Make before saving, as a user would leave each box.
                counter.Focus();
                counter.Text = "12345";
                var due = Field<TextBox>(form, "InspectionDue");
                due.Focus();
                due.Text = new DateTime(2027, 3, 1).ToShortDateString();
                Field<TextBox>(form, "Make").Focus();
                // Quick save keeps the window open and gives it an id; the plate is then changed
                // and saved again on close.
                Click(form, r => r.SaveQuickAccessButton);
                id = form.Id;
                Field<TextBox>(form, "PlateNumber").Text = "XYZ 789";
                Click(form, r => r.SaveAndCloseEntityButton);
                var list = TestApp.Field<ServiceItemListUserControl>(main, "serviceItemListUserControl1");
                Assert.Equal("XYZ 789", list.Cache.Single(p => p.Id == id).PlateNumber);

                // The link control on orders suggests the makes on file, and the models of the make typed.
                var link = new ServiceItemLinkUserControl { CustomerId = ann.Id };
                // Added to the main window so that it belongs to an open form.
                main.Controls.Add(link);
                var make = TestApp.Field<TextBox>(link, "makeTextBox");
                // The suggested makes are those of Ann's two items.
                Assert.Equal(new[] { "Honda", "Subaru" }, make.AutoCompleteCustomSource.Cast<string>().OrderBy(p => p));
                make.Text = "Subaru";
                // Validating the make loads the models of that make only.
                Raise(make, "OnValidated");
                Assert.Equal(new[] { "Outback" }, TestApp.Field<TextBox>(link, "modelTextBox").AutoCompleteCustomSource.Cast<string>());
                // Its "add new" opens the service item window for the order's customer and links what is saved there.
                Dialogs.Handle<ServiceItemForm>(f =>
                {
                    Field<TextBox>(f, "Make").Text = "Kia";
                    Click(f, r => r.SaveAndCloseEntityButton);
                });
                // The handler saves a Kia, and the link then holds that item with Ann as owner.
                link.RaiseAddNewButtonClick();
                Assert.Equal(new object[] { "Kia", ann.Id }, new object[] { link.ServiceItem.Make, link.ServiceItem.CustomerId });
                main.Close();
            });
            using (var dc = TestApp.Db())
            {
                var item = dc.ServiceItems.Single(p => p.Id == id);
                // Counter is read back as an int to compare with 12345.
                Assert.Equal(new object[] { ann.Id, "Honda", "Civic", "XYZ 789", "VIN1", 12345, new DateTime(2027, 3, 1) },
                    new object[] { item.CustomerId, item.Make, item.Model, item.PlateNumber, item.SerialNumber, (int)item.Counter, item.InspectionDue });
            }
        }

        [Fact]
        public void DeleteRemovesServiceItemsNoOrderUses()
        {
            var ann = NewCustomer("Lee");
            var used = NewItem(ann.Id, "Ford");
            var free = NewItem(ann.Id, "Kia");
            // An order detail refers to the Ford, so only the Kia can go.
            Add(new OrderDetailServiceItem { ServiceItemId = used.Id });
            Ui.Run(() =>
            {
                var main = Main(r => r.ServiceItemTab, "serviceItemListUserControl1", used.Id, free.Id);
                Dialogs.Answer(DialogResult.Yes);
                Click(main, r => r.DeleteServiceItemButton);
                Assert.Equal(new[] { used.Id }, TestApp.Field<ServiceItemListUserControl>(main, "serviceItemListUserControl1").Cache.Select(p => p.Id));
                main.Close();
            });
            // The refusal message starts with the item's display name in quotes.
            Assert.StartsWith("'" + used.DisplayName + "' is used by one or more orders", Dialogs.Messages.Last());
            using (var dc = TestApp.Db())
                Assert.Equal(new[] { used.Id }, dc.ServiceItems.Select(p => p.Id));
        }

        [Fact]
        public void ServiceItemNeedsAnOwnerAndStaysWhileAnAppointmentUsesIt()
        {
            var ann = NewCustomer("Lee");
            int id = 0;
            Ui.Run(() =>
            {
                var form = new ServiceItemForm();
                // A new item with no customer, so the first save is refused.
                form.Add();
                form.Show();
                Application.DoEvents();
                Click(form, r => r.SaveQuickAccessButton);
                Assert.Equal("A customer must be selected.", Dialogs.Messages.Last());
                // Pressing OK in the picker fills the customer box with Ann Lee; the second save
                // then gives an id above zero.
                Dialogs.Handle<CustomerPickerForm>(f => TestApp.Field<Button>(f, "okButton").PerformClick());
                TestApp.Field<Button>(form.DataItemControl, "findCustomerButton").PerformClick();
                Assert.Equal(ann.FullName, TestApp.Field<TextBox>(form.DataItemControl, "customerTextBox").Text);
                Click(form, r => r.SaveQuickAccessButton);
                id = form.Id;
                Assert.True(id > 0);
                form.Close();
            });
            // An appointment now refers to the saved item.
            Add(new Appointment { SiteId = siteId, CustomerId = ann.Id, ServiceItemId = id, Subject = "Tires", StartTime = DateTime.Today, EndTime = DateTime.Today.AddHours(1) });
            Ui.Run(() =>
            {
                var form = new ServiceItemForm { Id = id };
                form.Show();
                Application.DoEvents();
                Dialogs.Answer(DialogResult.Yes);
                Click(form, r => r.DeleteEntityButton);
                // The delete is refused, so the window stays open.
                Assert.True(form.Visible);
                form.Close();
            });
            Assert.EndsWith("is used by one or more appointments and cannot be deleted.", Dialogs.Messages.Last());
            using (var dc = TestApp.Db())
                Assert.Equal(ann.Id, dc.ServiceItems.Single(p => p.Id == id).CustomerId);
        }

        [Fact]
        public void ServiceHistoryButtonOfASavedServiceItemShowsItsHistory()
        {
            var item = NewItem(NewCustomer("Lee").Id);
            Ui.Run(() =>
            {
                var form = new ServiceItemForm();
                form.Add();
                form.Show();
                Application.DoEvents();
                // The history button stays hidden while the item is new and unsaved.
                Assert.False(Bar(form).ServiceHistoryReportButton.Visible);
                form.Close();
                form = new ServiceItemForm { Id = item.Id };
                form.Show();
                Application.DoEvents();
                Click(form, r => r.ServiceHistoryReportButton);
                var report = Window<ReportForm>();
                // The report opened from a saved item carries that item's id.
                Assert.Equal(item.Id, ((MelriVio.Reporting.CoreReports.ServiceItem.ServiceItemHistory)report.Report).ServiceItemId);
                report.Close();
                form.Close();
            });
        }
    }
}
