/*
 * Edits one customer record through data bindings on a single binding source, plus tabs that list
 * the customer's orders, service items, appointments, sales history, charges and attachments. Id
 * loads an existing customer and Add creates a new one; either way the customer becomes the
 * binding source's data source, and the child lists are given its Id. When the current item
 * changes, CurrentItemChanged shows or hides fields to match the customer type, charge setting and
 * tax profile. Load removes tabs the user's role may not see and applies per-field edit rights.
 * After a save, the stored Id is passed to the child lists again and attachments are saved.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;

using static MelriVio.Core;
using MelriVio.Data;
using MelriVio.Properties;
using MelriVio.Reporting.CoreReports.Customer;
using MelriVio.Reporting;
using Binding = System.Windows.Forms.Binding;

namespace MelriVio
{
    public partial class CustomerUserControl : DataItemUserControl
    {
        /// <summary>
        /// Null until Id or Add assigns a customer, because the designer sets the data source to
        /// the Customer type, not to an instance.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public Customer Customer { get { return customerBindingSource.DataSource as Customer; } }

        /// <summary>
        /// InitializeComponent must run first, since the lines after it work on controls it
        /// creates.
        /// </summary>
        public CustomerUserControl()
        {
            InitializeComponent();
            // Replaces the designer's Id display and value members, so the list shows each entry's
            // Value and the SelectedValue binding writes its Key into CustomerTypeId.
            customerTypeComboBox.DataSource = typeof(CustomerType).ToList();
            customerTypeComboBox.DisplayMember = "Value";
            customerTypeComboBox.ValueMember = "Key";
            // Each new data source re-attaches the property listeners to the customer now bound,
            // or detaches them when the source is not a Customer.
            customerBindingSource.DataSourceChanged += (s, e) => hookCustomer(Customer);
            // Passing null detaches the listeners, so a customer object that outlives this control
            // no longer calls back into it.
            Disposed += (s, e) => hookCustomer(null);
        }

        /// <summary>
        /// Kept so the listeners can be removed from the same object they were added to, even after
        /// the data source has moved on.
        /// </summary>
        Customer hookedCustomer;
        /// <summary>
        /// Re-entry guard for customer_ValueChanged.
        /// </summary>
        bool resettingBindings;

        /// <summary>
        /// Mono's bindings write a field without raising CurrentItemChanged (as .NET does), so the
        /// bound customer's value changes are passed on to the binding source here.
        /// </summary>
        private void hookCustomer(Customer customer)
        {
            // Listeners on the previous customer are removed first; otherwise its edits would keep
            // resetting this control's bindings.
            if (hookedCustomer != null)
                foreach (PropertyDescriptor property in TypeDescriptor.GetProperties(hookedCustomer))
                    property.RemoveValueChanged(hookedCustomer, customer_ValueChanged);
            hookedCustomer = customer;
            if (customer != null)
                foreach (PropertyDescriptor property in TypeDescriptor.GetProperties(customer))
                    property.AddValueChanged(customer, customer_ValueChanged);
        }

        /// <summary>
        /// Runs for any property change on the hooked customer and makes every bound control
        /// re-read its value.
        /// </summary>
        private void customer_ValueChanged(object sender, EventArgs e)
        {
            // If the reset itself causes more value-change notifications, they return here instead
            // of recursing.
            if (resettingBindings)
                return;
            resettingBindings = true;
            customerBindingSource.ResetBindings(false);
            resettingBindings = false;
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override Data.IEntity Entity { get { return Customer; } }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            // 0 stands for "no customer", which is also what a new, unsaved customer reports.
            get
            {
                if (Customer == null)
                    return 0;
                return Customer.Id;
            }
            set
            {
                // Setting the Id already shown does nothing, so the customer is not reloaded and
                // pending edits stay.
                if (value != Id)
                {

                    // The tax profile list, from the current site only and sorted by name, is
                    // filled before the customer is bound, so the combo's list already holds the
                    // customer's profile when its SelectedItem binding is applied.
                    taxProfileBindingSource.DataSource = DataContext.TaxProfiles.Where(p => p.Site == CurrentSite).OrderBy(p => p.Name);
                    // Assigning the data source fires DataSourceChanged, which hooks this
                    // customer's property listeners.
                    customerBindingSource.DataSource = DataContext.Customers.Where(p => p.Id == value).FirstOrDefault();

                    // Each child list is scoped to this customer through its own Id property.
                    serviceItemListUserControl1.CustomerId = Customer.Id;
                    orderListUserControl1.CustomerId = Customer.Id;
                    appointmentsUserControl1.CustomerId = Customer.Id;
                    customerHistoryUserControl1.Id = Customer.Id;
                    customerSalesHistoryUserControl1.Id = Customer.Id;
                    attachmentListUserControl1.ParentId = Customer.Id;

                    // Users whose role cannot edit customers get the whole control as read-only.
                    this.ReadOnly = !AuthenticatedUser.Role.CustomersCanEdit;

                    // Only a stored picture replaces the image in the picture box.
                    if (Customer.Picture != null)
                    {
                        using (MemoryStream stream = new MemoryStream(Customer.PictureBytes))
                        {
                            using (Image storedImage = Image.FromStream(stream))
                            {
                                // The new Bitmap copies the pixels, so the picture box keeps a
                                // usable image after the stream and the loaded image are disposed.
                                pictureBox1.Image = new Bitmap(storedImage);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Falls back to the base text while no customer is bound.
        /// </summary>
        public override string DisplayText
        {
            get
            {
                var customer = customerBindingSource.DataSource as Customer;
                if (customer == null)
                    return base.DisplayText;
                return customer.FullName;
            }
        }

        /// <summary>
        /// Builds a new customer from the current site's defaults and queues it for insert; it has
        /// no database Id until it is saved.
        /// </summary>
        public override void Add()
        {
            taxProfileBindingSource.DataSource = DataContext.TaxProfiles.Where(p => p.Site == CurrentSite).OrderBy(p => p.Name);
            var customer = new Customer();
            customer.SiteId = CurrentSite.Id;
            customer.AllowCharge = CurrentSite.Setting.DefaultChargeCustomer;
            customer.ChargeInterest = CurrentSite.Setting.DefaultChargeInterest;
            customer.Country = CurrentSite.Setting.DefaultCountry;
            customer.MaxBalance = CurrentSite.Setting.DefaultMaxCharge;
            customer.Province = CurrentSite.Setting.DefaultProvince;
            customer.SendStatement = CurrentSite.Setting.DefaultSendStatement;
            customer.TaxProfileId = CurrentSite.Setting.DefaultTaxProfileId;
            // Price level 1 is checked by default, so a new customer already meets ValidateItem's
            // rule of exactly one price level.
            customer.PriceLevel1 = true;
            customerBindingSource.DataSource = customer;
           
            // The insert is only queued here; it is written when the data context submits its
            // changes.
            DataContext.Customers.InsertOnSubmit(customer);
            // The Id is still 0 here, so the child lists get 0; OnAfterSaveChanges passes the real
            // Id after the first save.
            serviceItemListUserControl1.CustomerId = Customer.Id;
            orderListUserControl1.CustomerId = Customer.Id;
            appointmentsUserControl1.CustomerId = Customer.Id;
            customerHistoryUserControl1.Id = Customer.Id;
            customerSalesHistoryUserControl1.Id = Customer.Id;
            updateTabCounts();
        }
        /// <summary>
        /// Each Add method does nothing, without any message, when the user's role lacks the
        /// matching create right.
        /// </summary>
        public void AddServiceItem()
        {
            if (AuthenticatedUser.Role.ServiceItemsCanCreate)
                serviceItemListUserControl1.Add();
        }

        public void AddOrder()
        {
            if (AuthenticatedUser.Role.OrdersCanCreateOrder)
                orderListUserControl1.Add();
        }
        public void AddEstimate()
        {
            if (AuthenticatedUser.Role.OrdersCanCreateEstimate)
                orderListUserControl1.AddEstimate();
        }

        /// <summary>
        /// Runs on every change to the bound customer and keeps the layout in step with the data.
        /// </summary>
        private void customerBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            OnDataChanged();
            // The max balance field appears only for customers allowed to charge, so unticking the
            // charge box hides it at once.
            maxBalanceTextBox.Visible = Customer.AllowCharge;
            maxBalanceLabel.Visible = Customer.AllowCharge;
            // Tabs stay hidden for an unsaved customer (Id 0) and when role checks have removed
            // every tab.
            tabControl1.Visible = Customer.Id > 0 && tabControl1.TabCount > 0;
            // With no tax profile, the second-tax exemption controls keep whatever visibility they
            // had.
            if (Customer.TaxProfile != null)
            {
                tax2ExemptCheckBox.Visible = Customer.TaxProfile.Tax2Defined;
                tax2ExemptLabel.Visible = Customer.TaxProfile.Tax2Defined;
            }

            // People get first and last name boxes; every other type gets the single name box,
            // which the designer also binds to LastName, so that field holds the name in both
            // layouts.
            firstNameTextBox.Visible = Customer.CustomerType == CustomerType.Person;
            firstNameLabel.Visible = Customer.CustomerType == CustomerType.Person;
            lastNameTextBox.Visible = Customer.CustomerType == CustomerType.Person;
            lastNameLabel.Visible = Customer.CustomerType == CustomerType.Person;

            nameTextBox.Visible = Customer.CustomerType != CustomerType.Person;
            nameLabel.Visible = Customer.CustomerType != CustomerType.Person;
             
        }
        /// <summary>
        /// Non-short-circuit OR: both sides are always evaluated, and the result is true if the
        /// customer data or the attachment list has unsaved changes.
        /// </summary>
        public override bool DataContextHasUpdates
        {
            get { return base.DataContextHasUpdates | attachmentListUserControl1.DataContextHasUpdates; }
        }

        /// <summary>
        /// Throws ValidationException for the first rule broken; base validation runs only if every
        /// rule here passes.
        /// </summary>
        public override void ValidateItem()
        {
            // With no customer bound, nothing is checked, base validation included.
            if (Customer == null) return;

            // LastName also holds a non-person's name, so this check covers both layouts.
            if (String.IsNullOrWhiteSpace(Customer.LastName))
                throw new ValidationException("Last name cannot be empty.");

            // The four price level flags must add up to exactly one; for example, levels 1 and 3
            // both checked gives 2 and the "only one" error.
            int priceLevelCount = 0;

            if (Customer.PriceLevel1)
                priceLevelCount++;
            if (Customer.PriceLevel2)
                priceLevelCount++;
            if (Customer.PriceLevel3)
                priceLevelCount++;
            if (Customer.PriceLevel4)
                priceLevelCount++;

            if (priceLevelCount == 0)
                throw new ValidationException("Please select a price level.");
            if (priceLevelCount > 1)
                throw new ValidationException("Please select only one price level.");

            base.ValidateItem();
        }

        /// <summary>
        /// Shows only the custom fields that have a configured name and labels each with that name.
        /// </summary>
        protected override void DisplayCustomFields()
        {
            // With no custom field set loaded, the whole custom fields section is hidden.
            if (CustomFields == null)
            {
                customFieldsPanel.Visible = false;
                return;
            }

            customFieldsPanel.Visible = true;

            // A name such as "Warranty" becomes the label "Warranty:"; a blank name leaves the
            // designer's label text, but that label is hidden below.
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField1)) customField1Label.Text = CustomFields.CustomField1 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField2)) customField2Label.Text = CustomFields.CustomField2 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField3)) customField3Label.Text = CustomFields.CustomField3 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField4)) customField4Label.Text = CustomFields.CustomField4 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField5)) customField5Label.Text = CustomFields.CustomField5 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField6)) customField6Label.Text = CustomFields.CustomField6 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField7)) customField7Label.Text = CustomFields.CustomField7 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField8)) customField8Label.Text = CustomFields.CustomField8 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField9)) customField9Label.Text = CustomFields.CustomField9 + ':';
            if (!String.IsNullOrWhiteSpace(CustomFields.CustomField10)) customField10Label.Text = CustomFields.CustomField10 + ':';

            // A blank or whitespace name hides both the label and its text box, though any bound
            // value stays on the customer.
            customField1Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField1);
            customField1TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField1);

            customField2Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField2);
            customField2TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField2);

            customField3Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField3);
            customField3TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField3);

            customField4Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField4);
            customField4TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField4);

            customField5Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField5);
            customField5TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField5);

            customField6Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField6);
            customField6TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField6);

            customField7Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField7);
            customField7TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField7);

            customField8Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField8);
            customField8TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField8);

            customField9Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField9);
            customField9TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField9);

            customField10Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField10);
            customField10TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField10);
        }

        /// <summary>
        /// Skipped in the designer, where no user, role or data context is set up.
        /// </summary>
        private void CustomerUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode)
                return;

            // The type name gives the attachment list the string "Customer" as its parent type.
            attachmentListUserControl1.ParentType = typeof(Customer).Name;

            LoadCustomFieldNames("Customers");
            DisplayCustomFields();

            // Tabs the role may not see are removed from the tab control, not just hidden, and
            // only the lists that stay have their caches loaded.
            if (!AuthenticatedUser.Role.CustomersShowAccountsReceivable)
                tabControl1.TabPages.Remove(chargesTabPage);
           
            if (!AuthenticatedUser.Role.CustomersShowAppointments)
                tabControl1.TabPages.Remove(appointmentsTabPage);
            else
                appointmentsUserControl1.LoadCache();

            if (!AuthenticatedUser.Role.CustomersShowOrders)
                tabControl1.TabPages.Remove(ordersTabPage);
            else
            {
                orderListUserControl1.LoadCache();
                // Both count-changed handlers call updateTabCounts.
                orderListUserControl1.CacheCountChanged += orderListUserControl1_CacheCountChanged;
            }
            if (!AuthenticatedUser.Role.CustomersShowSalesHistory)
                tabControl1.TabPages.Remove(salesHistoryTabPage);

            if (!AuthenticatedUser.Role.CustomersShowServiceItems)
                tabControl1.TabPages.Remove(serviceItemsTabPage);
            else
            {
                serviceItemListUserControl1.LoadCache();
                serviceItemListUserControl1.CacheCountChanged += serviceItemListUserControl1_CacheCountChanged;
            }

            // Repeats the CurrentItemChanged rule because the tab count may have just dropped to
            // zero.
            tabControl1.Visible = Customer.Id > 0 && tabControl1.TabCount > 0;

            // Runs after any ReadOnly setting made by Id, so per-field rights only narrow an
            // editable control.
            lockFields();

            this.ActiveControl = firstNameTextBox;
        }

        void orderListUserControl1_CacheCountChanged(object sender, EventArgs e)
        {
            updateTabCounts();
        }

        void serviceItemListUserControl1_CacheCountChanged(object sender, EventArgs e)
        {
            updateTabCounts();
        }

        /// <summary>
        /// Sets the service items tab caption to its edition-specific label followed by the cached
        /// count, for example a count of 3 gives "label (3)".
        /// </summary>
        private void updateTabCounts()
        {
            serviceItemsTabPage.Text = String.Format("{0} ({1})", EditionWrapper.GetValue(ValueKind.ServiceItem), serviceItemListUserControl1.Cache.Count);
          
        }

        /// <summary>
        /// Throws on the first relation that still has records, in the order below; the base check
        /// runs only when all are empty.
        /// </summary>
        protected override void ValidateDelete()
        {
            // An unsaved customer (Id 0) has no related records to check, so the checks and the
            // base check are skipped.
            if (Customer.Id == 0) return;

            if (Customer.OrderDetailCustomers.Count != 0)
                throw new ValidationException(String.Format("'{0}' has one or more orders and cannot be deleted.", Customer.FullName));

            if (Customer.ServiceItems.Count != 0)
                throw new ValidationException(String.Format("'{0}' has one or more service items and cannot be deleted.", Customer.FullName));

            if (Customer.OrderCheckoutDetails.Count != 0)
                throw new ValidationException(String.Format("'{0}' is used in one or more checkouts and cannot be deleted.", Customer.FullName));

            if (Customer.TransactionArHeaders.Count != 0)
                throw new ValidationException(String.Format("'{0}' is used in one or more A/R payments and cannot be deleted.", Customer.FullName));

            if (Customer.Appointments.Count != 0)
                throw new ValidationException(String.Format("'{0}' has one or more appointments and cannot be deleted.", Customer.FullName));
            
            base.ValidateDelete();
        }

        /// <summary>
        /// The delete is queued on the data context before the base class carries on.
        /// </summary>
        protected override void DeleteEntity()
        {
            DataContext.Customers.DeleteOnSubmit(Customer);

            base.DeleteEntity();
        }

        /// <summary>
        /// Text boxes are made read-only, while check boxes, combos and picture menu items are
        /// disabled, since those controls have no read-only mode.
        /// </summary>
        protected override void OnReadOnlyChanged()
        {
            this.firstNameTextBox.ReadOnly = ReadOnly;
            this.lastNameTextBox.ReadOnly = ReadOnly;

            this.nameTextBox.ReadOnly = ReadOnly;
            
            this.contactTextBox.ReadOnly = ReadOnly;
            this.emailTextBox.ReadOnly = ReadOnly;

            this.addressTextBox.ReadOnly = ReadOnly;
            this.cityTextBox.ReadOnly = ReadOnly;
            this.provinceTextBox.ReadOnly = ReadOnly;
            this.countryTextBox.ReadOnly = ReadOnly;
            this.postalCodeTextBox.ReadOnly = ReadOnly;

            this.phone1TextBox.ReadOnly = ReadOnly;
            this.phone1TypeComboBox.Enabled = !ReadOnly;
            this.phone2TextBox.ReadOnly = ReadOnly;
            this.phone2TypeComboBox.Enabled = !ReadOnly;
            this.phone3TextBox.ReadOnly = ReadOnly;
            this.phone3TypeComboBox.Enabled = !ReadOnly;

            this.showAlertCheckBox.Enabled = !ReadOnly;
            this.showReminderCheckBox.Enabled = !ReadOnly;
            this.alertTextBox.ReadOnly = ReadOnly;
            this.reminderTextBox.ReadOnly = ReadOnly;

            this.chargeInterestCheckBox.Enabled = !ReadOnly;
            this.sendStatementCheckBox.Enabled = !ReadOnly;
            this.chargeCustomerCheckBox.Enabled = !ReadOnly;
            this.maxBalanceTextBox.ReadOnly = ReadOnly;
            this.defaultLabourTextBox.ReadOnly = ReadOnly;

            this.inactiveCheckBox.Enabled = !ReadOnly;
            this.priceLevel1CheckBox.Enabled = !ReadOnly;
            this.priceLevel2CheckBox.Enabled = !ReadOnly;
            this.priceLevel3CheckBox.Enabled = !ReadOnly;
            this.priceLevel4CheckBox.Enabled = !ReadOnly;
            this.taxExemptCheckBox.Enabled = !ReadOnly;
            this.tax2ExemptCheckBox.Enabled = !ReadOnly;
            this.taxProfileIdComboBox.Enabled = !ReadOnly;

            this.customField1TextBox.ReadOnly = ReadOnly;
            this.customField2TextBox.ReadOnly = ReadOnly;
            this.customField3TextBox.ReadOnly = ReadOnly;
            this.customField4TextBox.ReadOnly = ReadOnly;
            this.customField5TextBox.ReadOnly = ReadOnly;
            this.customField6TextBox.ReadOnly = ReadOnly;
            this.customField7TextBox.ReadOnly = ReadOnly;
            this.customField8TextBox.ReadOnly = ReadOnly;
            this.customField9TextBox.ReadOnly = ReadOnly;
            this.customField10TextBox.ReadOnly = ReadOnly;

            this.changePictureToolStripMenuItem.Enabled = !ReadOnly;
            this.removePictureToolStripMenuItem.Enabled = !ReadOnly;


            base.OnReadOnlyChanged();
        }

        /// <summary>
        /// Applies the role's per-area edit rights field by field: name, address, telephone and
        /// financials.
        /// </summary>
        private void lockFields()
        {
            // A read-only control keeps everything locked. OnReadOnlyChanged sets these same
            // controls from ReadOnly alone, so a later ReadOnly change replaces the settings made
            // here.
            if (ReadOnly)
                return;

            this.firstNameTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeName;
            this.lastNameTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeName;

            this.nameTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeName;

            // Contact and email follow the name right, not a right of their own.
            this.contactTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeName;
            this.emailTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeName;

            this.addressTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeAddress;
            this.cityTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeAddress;
            this.provinceTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeAddress;
            this.countryTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeAddress;
            this.postalCodeTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeAddress;

            this.phone1TextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeTelephone;
            this.phone1TypeComboBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeTelephone;
            this.phone2TextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeTelephone;
            this.phone2TypeComboBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeTelephone;
            this.phone3TextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeTelephone;
            this.phone3TypeComboBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeTelephone;

            this.chargeInterestCheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.sendStatementCheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.chargeCustomerCheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.maxBalanceTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.defaultLabourTextBox.ReadOnly = !AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.priceLevel1CheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.priceLevel2CheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.priceLevel3CheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.priceLevel4CheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.taxExemptCheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.tax2ExemptCheckBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
            this.taxProfileIdComboBox.Enabled = AuthenticatedUser.Role.CustomersCanChangeFinancials;
        
        }

        /// <summary>
        /// Moves focus to the name box that is visible for this customer type, so focus is not left
        /// on a hidden control when the save runs.
        /// </summary>
        protected override void OnBeforeSaveChanges(System.ComponentModel.CancelEventArgs e)
        {
            if (Customer.CustomerType == CustomerType.Person)
            {
                this.ActiveControl = firstNameTextBox;
                firstNameTextBox.Focus();
            }
            else
            {
                this.ActiveControl = nameTextBox;
                nameTextBox.Focus();
            }
            
            base.OnBeforeSaveChanges(e);
        }

        /// <summary>
        /// After a save a new customer has its stored Id, so the child lists are pointed at it
        /// again.
        /// </summary>
        protected override void OnAfterSaveChanges()
        {
            serviceItemListUserControl1.CustomerId = Customer.Id;
            orderListUserControl1.CustomerId = Customer.Id;
            appointmentsUserControl1.CustomerId = Customer.Id;
            customerHistoryUserControl1.Id = Customer.Id;
            customerSalesHistoryUserControl1.Id = Customer.Id;
            attachmentListUserControl1.ParentId = Customer.Id;
            // Attachments are saved only after ParentId holds the saved customer's Id.
            attachmentListUserControl1.Save();
            base.OnAfterSaveChanges();
        }

        /// <summary>
        /// A click opens the file chooser only while there is no stored picture; replacing or
        /// removing a picture goes through the context menu.
        /// </summary>
        private void pictureBox1_Click(object sender, EventArgs e)
        {
            if (Customer.Picture == null)
                changePicture();
        }

        /// <summary>
        /// Shows the placeholder image again and clears the customer's stored picture.
        /// </summary>
        private void removePictureToolStripMenuItem_Click(object sender, EventArgs e)
        {
            pictureBox1.Image = Resources.unknown_person_96x96;
            Customer.Picture = null;
        }

        private void changePictureToolStripMenuItem_Click(object sender, EventArgs e)
        {
            changePicture();
        }

        private void changePicture()
        {
            // The picture box click is not disabled by ReadOnly, so the edit right is checked here
            // as well.
            if (!AuthenticatedUser.Role.CustomersCanEdit)
                return;

            if (openPictureDialog.ShowDialog() == DialogResult.OK
                && !String.IsNullOrWhiteSpace(openPictureDialog.FileName))
            {
                //create new standard thumbnail
                using (Image sourceImage = Image.FromFile(openPictureDialog.FileName))
                {
                    // Two half turns leave the picture in its original orientation.
                    sourceImage.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone);
                    sourceImage.RotateFlip(System.Drawing.RotateFlipType.Rotate180FlipNone);

                    double newWidth;
                    double newHeight;

                    // Scales by the larger of the two ratios to 96 pixels so the result fits a 96
                    // by 96 box with its aspect ratio kept; a 400 by 200 image gives ratios 4.17
                    // and 2.08, so scale 4.17 and a 96 by 48 thumbnail.
                    double widthScale = sourceImage.Width / 96d;
                    double heightScale = sourceImage.Height / 96d;

                    // Smaller images are enlarged the same way: 48 by 24 gives scale 0.5 and also
                    // a 96 by 48 thumbnail.
                    double scale = widthScale > heightScale ? widthScale : heightScale;

                    newWidth = sourceImage.Width / scale;
                    newHeight = sourceImage.Height / scale;

                    int width = Convert.ToInt32(newWidth);
                    int height = Convert.ToInt32(newHeight);

                    // The thumbnail is a separate image, so it stays valid after the source image
                    // is disposed.
                    pictureBox1.Image = sourceImage.GetThumbnailImage(width, height, null, System.IntPtr.Zero);

                    using (MemoryStream stream = new MemoryStream())
                    {
                        // The thumbnail, not the chosen file, is stored as PNG bytes on the
                        // customer.
                        pictureBox1.Image.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
                        Customer.PictureBytes = stream.ToArray();
                    }
                }
            }
        }

        /// <summary>
        /// Attachment edits raise this control's data-changed notice, just as edits to customer
        /// fields do.
        /// </summary>
        private void attachmentListUserControl1_DataChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }

        /// <summary>
        /// Opens the account history report for this customer and the current site in a new report
        /// form.
        /// </summary>
        public void ShowAccountHistoryReport()
        {
            AccountHistory report = new AccountHistory();
            report.ConnectionString = Properties.Settings.Default.ConnectionString;
            report.CustomerId = this.Id;
            report.SiteId = Program.CurrentSite.Id;
            report.SendToPrinter = Program.CurrentSite.Setting.SendToPrinter;

            ReportForm form = new ReportForm();
            form.ShowReport(report);
        }

        public void ShowAccountStatementReport()
        {
            AccountStatements report = new AccountStatements();
            report.ConnectionString = Properties.Settings.Default.ConnectionString;
            report.SiteId = Program.CurrentSite.Id;
            report.SendToPrinter = Program.CurrentSite.Setting.SendToPrinter;
            // This report takes a list of customer Ids; only this customer's is added.
            report.CustomerId.Add(this.Id);

            ReportForm form = new ReportForm();
            form.ShowReport(report);
        }
    }
}
