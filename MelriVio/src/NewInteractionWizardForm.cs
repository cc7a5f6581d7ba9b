/*
 * A three-page dialog that leads from a customer to a new estimate or order. The pages are panels
 * placed at the same spot. showPage shows one of them, stores its index in page, and sets Back,
 * the Next/Finish text and whether Next is enabled. Finding or adding a customer refills the
 * customer list and returns to page 0. Leaving page 0 loads that customer's active service items.
 * Finish opens an OrderForm and closes the dialog with OK. The form owns one DataContext, which
 * every query here uses and which is disposed when the form closes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Home tab "New interaction": pick (or add) the customer, then one of their service items,
    /// then start an estimate or an order for them.
    /// </summary>
    public partial class NewInteractionWizardForm : Form
    {
        private readonly MelriVio.Data.DataContext dataContext = new MelriVio.Data.DataContext(Properties.Settings.Default.ConnectionString);
        /// <summary>
        /// In step order. The page field holds the index of the panel now shown.
        /// </summary>
        private Panel[] pages;
        private int page;

        public NewInteractionWizardForm()
        {
            InitializeComponent();
            // Must follow InitializeComponent, which creates the panels.
            pages = new[] { customerPanel, serviceItemPanel, documentPanel };
            estimateRadioButton.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateEstimate;
            orderRadioButton.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateOrder;
            // Order is the default when the role may create orders. Otherwise estimate is checked,
            // even if it is disabled too.
            orderRadioButton.Checked = orderRadioButton.Enabled;
            estimateRadioButton.Checked = !orderRadioButton.Enabled;
            showPage(0);
        }

        /// <summary>
        /// Null while no customer is selected.
        /// </summary>
        private Customer customer
        {
            get { return customerListBox.SelectedItem as Customer; }
        }

        private void showPage(int index)
        {
            page = index;
            for (int i = 0; i < pages.Length; i++)
                pages[i].Visible = i == index;
            backButton.Enabled = index > 0;
            nextButton.Text = index == pages.Length - 1 ? "&Finish" : "&Next >";
            // On page 0, Next needs a selected customer. On later pages it needs at least one
            // document kind the role may create.
            nextButton.Enabled = index > 0 ? estimateRadioButton.Enabled || orderRadioButton.Enabled : customer != null;
        }

        /// <summary>
        /// Active customers of the site; every word must match a name, phone or e-mail.
        /// </summary>
        private void findButton_Click(object sender, EventArgs e)
        {
            int siteId = Properties.Settings.Default.CurrentSiteId;
            var query = dataContext.Customers.Where(p => p.SiteId == siteId && !p.Inactive);
            // Each word narrows the query, so "smith 555" keeps customers with "smith" in one
            // field and "555" in one field. Empty text keeps every active customer of the site.
            foreach (string term in findTextBox.Text.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                query = query.Where(p => p.FirstName.Contains(term) || p.LastName.Contains(term) || p.Phone1.Contains(term) || p.Email.Contains(term));
            // At most 100 customers, by last then first name. showPage(0) goes back to the first
            // page and updates Next for the new list.
            customerListBox.DataSource = query.OrderBy(p => p.LastName).ThenBy(p => p.FirstName).Take(100).ToList();
            showPage(0);
        }

        private void newCustomerButton_Click(object sender, EventArgs e)
        {
            var form = new CustomerForm();
            form.Add();
            form.ShowDialog(this);
            // An Id of 0 or less means the customer form saved no customer.
            if (form.Id <= 0)
                return;
            // The list then holds only the new customer.
            customerListBox.DataSource = dataContext.Customers.Where(p => p.Id == form.Id).ToList();
            showPage(0);
        }

        private void customerListBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            showPage(0);
        }

        private void backButton_Click(object sender, EventArgs e)
        {
            showPage(page - 1);
        }

        private void nextButton_Click(object sender, EventArgs e)
        {
            if (page == 0)
            {
                int customerId = customer.Id;
                // A "(none)" entry with key 0 comes first, so the interaction may name no service
                // item. ToList loads the items before the in-memory projection. This runs each
                // time page 0 is left, so going Back and then Next reloads the list.
                serviceItemListBox.DataSource = new[] { new KeyValuePair<int, string>(0, "(none)") }
                    .Concat(dataContext.ServiceItems.Where(p => p.CustomerId == customerId && !p.Inactive).ToList()
                    .Select(p => new KeyValuePair<int, string>(p.Id, p.DisplayName))).ToList();
            }
            if (page < pages.Length - 1)
            {
                showPage(page + 1);
                return;
            }

            var orderForm = new OrderForm();
            orderForm.CustomerId = customer.Id;
            // Key 0 is "(none)", so ServiceItemId is set only for a real item.
            if ((int)serviceItemListBox.SelectedValue > 0)
                orderForm.ServiceItemId = (int)serviceItemListBox.SelectedValue;
            if (estimateRadioButton.Checked)
                orderForm.AddEstimate();
            else
                orderForm.Add();
            // The order form opens modeless; this dialog then closes with OK.
            orderForm.Show();
            DialogResult = DialogResult.OK;
        }

        private void NewInteractionWizardForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            dataContext.Dispose();
        }
    }
}
