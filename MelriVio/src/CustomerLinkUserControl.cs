/*
 * Links one Customer to its host through a BindingSource whose DataSource is the customer object
 * itself; setting Id looks the customer up in DataContext and replaces that DataSource. The find
 * button, the add-new button and a link click each open a customer form, then set Id or re-query
 * and reset bindings so the bound text boxes refresh. DataSourceChanged then updates the alert and
 * reminder icons, while CurrentItemChanged forwards edits through OnDataChanged. The toggle button
 * flips Collapsed, forces one of two fixed heights and then raises Collapse.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public partial class CustomerLinkUserControl : DataItemUserControl
    {
        public event EventHandler Collapse;
        /// <summary>
        /// Fixed pixel heights that OnResize forces on the control, so any resize, not only the
        /// toggle, snaps back to one of these two values.
        /// </summary>
        int collapsedHeight = 29;
        int expandedHeight = 130;
        
        public CustomerLinkUserControl()
        {
            InitializeComponent();
        }
        public bool ShowAddNew
        {
            get
            {
                return newPanel.Visible;
            }
            set
            {
                if (newPanel.Visible != value)
                {
                    newPanel.Visible = value;
                }
            }
        }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override IEntity Entity { get { return customerBindingSource.DataSource as Customer; } }
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public Customer Customer { get { return customerBindingSource.DataSource as Customer; } }
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            get
            {
                // With no customer linked, the base value is returned, so Id reports the base
                // state until a lookup finds a customer.
                if (Customer == null)
                {
                    return base.Id;
                }
                else
                {
                    return Customer.Id;
                }
            }
            set
            {
                // Equal values are skipped, which saves a query and a DataSourceChanged when the
                // same customer is assigned again. An Id with no match makes FirstOrDefault return
                // null, which unlinks the customer.
                if (value != Id)
                {
                    customerBindingSource.DataSource =
                        DataContext.Customers
                        .Where(p => p.Id == value)
                        .FirstOrDefault();
                }
            }
        }
        protected override void OnReadOnlyChanged()
        {
            // The pickers are disabled and every text field is locked together; the hand cursor
            // marks the name as clickable only while the control is editable.
            newPanel.Enabled = !ReadOnly;
            findPanel.Enabled = !ReadOnly;
            itemTextBox.ReadOnly = ReadOnly;
            firstNameTextBox.ReadOnly = ReadOnly;
            lastNameTextBox.ReadOnly = ReadOnly;
            addressTextBox.ReadOnly = ReadOnly;
            cityTextBox.ReadOnly = ReadOnly;
            provinceTextBox.ReadOnly = ReadOnly;
            postalCodeTextBox.ReadOnly = ReadOnly;
            phone1TextBox.ReadOnly = ReadOnly;
            itemTextBox.Cursor = ReadOnly ? Cursors.Default : Cursors.Hand;
            base.OnReadOnlyChanged();
        }
        private void itemTextBox_Click(object sender, EventArgs e)
        {
            // Clicking the name opens the picker only when the control is editable and no customer
            // is linked yet.
            if (this.ReadOnly)
            {
                return;
            }
            if (Customer != null)
            {
                return;
            }
            findButton_Click(sender, e);
        }
        private void itemTextBox_LinkClick(object sender, EventArgs e)
        {
            if (Customer == null)
            {
                return;
            }
            // The form opens modeless, so the handler below runs later, each time that form saves.
            var form = new CustomerForm();
            form.Id = Customer.Id;
            form.Show();
            form.SaveChanges += (a, b) =>
            {  
                // OverwriteCurrentValues reloads the cached entity from the database before the
                // re-query, so the lookup returns the saved values and not the context's older
                // copy.
                this.DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, this.customerBindingSource.DataSource);
                this.customerBindingSource.DataSource =
                    this.DataContext.Customers
                    .Where(p => p.Id == form.Id)
                    .FirstOrDefault();
                // Passing false signals changed values rather than a changed schema, so bound
                // controls only re-read their text.
                this.customerBindingSource.ResetBindings(false);
            };
        }
        private void addNewButton_Click(object sender, EventArgs e)
        {
            var form = new CustomerForm();
            form.Add();
            // The handler is attached before ShowDialog because the dialog blocks until it closes;
            // a save inside it links the new customer through the Id setter.
            form.SaveChanges += (s, args) =>
            {
                Id = form.Id;
                this.customerBindingSource.ResetBindings(false);
            };
            form.ShowDialog();
        }
        private void customerBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }
        public void RaiseFindButtonClick()
        {
            findButton_Click(this, new EventArgs());
        }
        private void findButton_Click(object sender, EventArgs e)
        {
            var form = new CustomerPickerForm();
            if (form.ShowDialog() != DialogResult.OK)
            {
                return;
            }
            // If the picker returns OK without a Customer selected, the current link stays
            // unchanged.
            var customer = form.SelectedItem as Customer;
            if (customer == null)
            {
                return;
            }
            Id = customer.Id;
            customerBindingSource.ResetBindings(false);
        }
        private void customerBindingSource_DataSourceChanged(object sender, EventArgs e)
        {
            OnDataSourceChanged();
            if (Customer == null)
            {
                return;
            }
            // An icon shows only when its flag is set and its text is not blank; for example,
            // ShowAlert true with Alert "  " stays hidden. The tooltips are set in either case.
            var showAlert = Customer.ShowAlert && !string.IsNullOrWhiteSpace(Customer.Alert);
            var showReminder = Customer.ShowReminder && !string.IsNullOrWhiteSpace(Customer.Reminder);
            alertPictureBox.Visible = showAlert;
            toolTip1.SetToolTip(alertPictureBox, Customer.Alert);

            reminderPictureBox.Visible = showReminder;
            toolTip1.SetToolTip(reminderPictureBox, Customer.Reminder);
        }
        public bool Collapsed { get; set; }

        private void toggleButton_Click(object sender, EventArgs e)
        {
            Collapsed = !Collapsed;
            processToggle();
        }
        private void processToggle()
        {
            toggleButton.Image = Collapsed ? Properties.Resources.up_chevron_16x16 : Properties.Resources.down_chevron_16x16;
            
            // The new height is applied before Collapse is raised, so listeners see the final
            // size.
            OnResize(new EventArgs());
            OnCollapse();
        }
        protected override void OnResize(EventArgs e)
        {
            this.Height = Collapsed ? collapsedHeight : expandedHeight;
            
            base.OnResize(e);
        }
        protected virtual void OnCollapse()
        {
            if (Collapse != null)
            {
                Collapse(this, new EventArgs());
            }
        }

        private void CustomerLinkUserControl_Load(object sender, EventArgs e)
        {
            // Returns early in design mode, so the designer does not read the authenticated user's
            // role.
            if (IsDesignMode)
            {
                return;
            }
            // Overrides any ShowAddNew value set before load with the user's permission to create
            // customers.
            newPanel.Visible = Core.AuthenticatedUser.Role.CustomersCanCreate;
        }
    }
}
