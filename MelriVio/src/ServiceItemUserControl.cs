/*
 * Edits one ServiceItem on the EntityItemUserControl base. The constructor builds a customer row
 * and bound fields. A new item takes the current site and, when CustomerId is set, that customer,
 * fetched through this control's DataContext. Saving requires a customer, and deleting is refused
 * while order details or appointments point at the item. The customer changes only through a
 * CustomerPickerForm, and the picked customer is fetched again through DataContext before being
 * assigned. On load, the serial number, plate and counter labels are renamed to the edition's
 * wording.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public class ServiceItemUserControl : EntityItemUserControl<ServiceItem>
    {
        private LinkTextBox customerTextBox;
        private Button findCustomerButton;
        private Label plateLabel;
        private Label serialNumberLabel;
        private Label counterLabel;

        public ServiceItemUserControl()
        {
            Name = "ServiceItemUserControl";
            var customerPanel = new FlowLayoutPanel { AutoSize = true, Margin = Padding.Empty };
            customerTextBox = new LinkTextBox { ReadOnly = true, Width = 270 };
            // The box is read-only, so this binding only displays the customer's name; the
            // customer itself changes through the find button.
            customerTextBox.DataBindings.Add(new Binding("Text", bindingSource, "Customer.FullName", true));
            customerTextBox.LinkClick += customerTextBox_LinkClick;
            findCustomerButton = new Button { Text = "...", Width = 26, Height = 22 };
            findCustomerButton.Click += findCustomerButton_Click;
            customerPanel.Controls.Add(customerTextBox);
            customerPanel.Controls.Add(findCustomerButton);
            AddRow("Customer:", customerPanel);

            AddField("Make:", new TextBox(), "Make");
            AddField("Model:", new TextBox(), "Model");
            // The last argument is a .NET format string: "0" shows the year without group
            // separators, "N0" shows the counter as a whole number with separators, and "d" shows
            // a short date.
            AddField("Year:", new TextBox(), "ModelYear", "0");
            AddField("Serial Number:", new TextBox(), "SerialNumber");
            AddField("Plate:", new TextBox(), "PlateNumber");
            AddField("Color:", new TextBox(), "Color");
            AddField("Counter:", new TextBox(), "Counter", "N0");
            AddField("Inspection Due:", new TextBox(), "InspectionDue", "d");
            AddField("Last Serviced:", new TextBox(), "LastServiced", "d");
            AddField("Notes:", new TextBox { Multiline = true, Width = 300, Height = 80, ScrollBars = ScrollBars.Vertical }, "Notes");
            AddField("Inactive", new CheckBox(), "Inactive");

            // The indexes count labels in the order the rows above were added: Customer 0, Make 1,
            // Model 2, Year 3, Serial Number 4, Plate 5, Color 6, Counter 7. Adding or moving a
            // row before Counter shifts them.
            var labels = fieldsPanel.Controls.OfType<Label>().ToList();
            serialNumberLabel = labels[4];
            plateLabel = labels[5];
            counterLabel = labels[7];
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public ServiceItem ServiceItem
        {
            get { return Item; }
        }

        /// <summary>
        /// The owner of a new item; set before Add.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? CustomerId { get; set; }

        protected override string CustomFieldTable
        {
            get { return "ServiceItems"; }
        }

        protected override void InitializeNew(ServiceItem item)
        {
            item.Site = CurrentSite;
            if (CustomerId.HasValue)
                item.Customer = DataContext.Customers.Where(p => p.Id == CustomerId.Value).FirstOrDefault();
        }

        protected override void OnItemLoaded()
        {
            // Read again on every load, so the form follows the signed-in role's edit right.
            ReadOnly = !Core.AuthenticatedUser.Role.ServiceItemsCanEdit;
        }

        public override void ValidateItem()
        {
            if (ServiceItem == null)
                return;

            // Checked before the base validation, so a missing customer is reported first.
            if (ServiceItem.Customer == null)
                throw new ValidationException("A customer must be selected.");

            base.ValidateItem();
        }

        /// <summary>
        /// An item that orders or appointments refer to stays, so their history remains complete.
        /// </summary>
        protected override void ValidateDelete()
        {
            int id = ServiceItem.Id;
            // An unsaved item (Id 0) cannot be referenced yet, so the database checks are skipped.
            if (id == 0)
                return;

            // Orders are checked before appointments, so an item used by both gets the orders
            // message.
            if (DataContext.OrderDetailServiceItems.Any(p => p.ServiceItemId == id))
                throw new ValidationException(string.Format("'{0}' is used by one or more orders and cannot be deleted.", ServiceItem.DisplayName));

            if (DataContext.Appointments.Any(p => p.ServiceItemId == id))
                throw new ValidationException(string.Format("'{0}' is used by one or more appointments and cannot be deleted.", ServiceItem.DisplayName));

            base.ValidateDelete();
        }

        protected override void OnReadOnlyChanged()
        {
            // The customer box is always read-only, so this button is the only way to change the
            // customer and must follow ReadOnly.
            findCustomerButton.Enabled = !ReadOnly;
            base.OnReadOnlyChanged();
        }

        protected override void OnLoad(EventArgs e)
        {
            // EditionWrapper is skipped in the designer, which keeps the labels built in the
            // constructor.
            if (!IsDesignMode)
            {
                serialNumberLabel.Text = EditionWrapper.GetLabel(ValueKind.SerialNumber);
                plateLabel.Text = EditionWrapper.GetLabel(ValueKind.PlateNumber);
                counterLabel.Text = EditionWrapper.GetLabel(ValueKind.Counter);
            }
            base.OnLoad(e);
        }

        private void findCustomerButton_Click(object sender, EventArgs e)
        {
            if (ServiceItem == null)
                return;

            var form = new CustomerPickerForm();
            if (form.ShowDialog() != DialogResult.OK)
                return;

            var customer = form.SelectedItem as Customer;
            if (customer == null)
                return;

            // The picker has its own context, so the customer is fetched again through this one.
            ServiceItem.Customer = DataContext.Customers.Where(p => p.Id == customer.Id).FirstOrDefault();
            // Passing false refreshes the bound values without rebuilding the binding's schema.
            bindingSource.ResetBindings(false);
            // Mono's nested Customer.FullName binding does not follow a new customer, so the name is set here.
            customerTextBox.Text = customer.FullName;
        }

        private void customerTextBox_LinkClick(object sender, EventArgs e)
        {
            if (ServiceItem == null || ServiceItem.Customer == null)
                return;

            // Opens a separate, non-modal customer window; it does not share this control's data.
            new CustomerForm() { Id = ServiceItem.Customer.Id }.Show();
        }
    }
}
