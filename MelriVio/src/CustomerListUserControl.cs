/*
 * Customer list built on the generic entity list. It supplies the search fields, the letter
 * property, and role-based create and delete rights, and it tells the base which form and item
 * control to create. The public actions work on SelectedIds: one payment dialog or history report
 * per selected customer, or a single statements report. The context menu gains three items that
 * are enabled per role on each opening. Their clicks raise events carrying no customer data, which
 * leaves the action to whoever subscribes.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Reporting;
using MelriVio.Reporting.CoreReports.Customer;

namespace MelriVio
{
    public partial class CustomerListUserControl : EntityListUserControl<Customer>
    {
        public event EventHandler NewEstimateRequested;
        public event EventHandler NewOrderRequested;
        public event EventHandler NewServiceItemRequested;

        public CustomerListUserControl()
        {
            InitializeComponent();
        }

        protected override string LetterProperty { get { return "LastName"; } }

        protected override string[] SearchProperties
        {
            // A new array is built on each read; these are customer property names.
            get { return new[] { "FirstName", "LastName", "Address", "City", "Province", "Country", "PostalCode", "Contact", "Email", "Phone1", "Phone2", "Phone3" }; }
        }

        /// <summary>
        /// Read from the signed-in user's role on each access rather than cached.
        /// </summary>
        protected override bool CanCreate { get { return Core.AuthenticatedUser.Role.CustomersCanCreate; } }
        protected override bool CanDelete { get { return Core.AuthenticatedUser.Role.CustomersCanDelete; } }

        protected override DataItemForm CreateForm()
        {
            return new CustomerForm();
        }

        protected override DataItemUserControl CreateItemControl()
        {
            return new CustomerUserControl();
        }

        /// <summary>
        /// An A/R payment for each selected customer.
        /// </summary>
        public void DisplayPayment()
        {
            // ShowDialog is modal, so with several customers selected the dialogs appear one after
            // another.
            foreach (int id in SelectedIds)
                new PaymentForm { CustomerId = id }.ShowDialog();
        }

        public void ShowAccountHistoryReports()
        {
            foreach (int id in SelectedIds)
            {
                // Each customer gets its own report object and its own ReportForm.
                var report = new AccountHistory();
                report.ConnectionString = Properties.Settings.Default.ConnectionString;
                report.CustomerId = id;
                report.SiteId = Program.CurrentSite.Id;
                // The connection, site and printer choice all come from settings and the current
                // site at call time.
                report.SendToPrinter = Program.CurrentSite.Setting.SendToPrinter;
                new ReportForm().ShowReport(report);
            }
        }

        /// <summary>
        /// With all true the report's empty customer list means every customer flagged for
        /// statements; otherwise it holds the selected customers, and nothing runs without one.
        /// </summary>
        public void ShowAccountStatementReports(bool all)
        {
            var report = new AccountStatements();
            report.ConnectionString = Properties.Settings.Default.ConnectionString;
            report.SiteId = Program.CurrentSite.Id;
            report.SendToPrinter = Program.CurrentSite.Setting.SendToPrinter;
            // The customer list stays empty here only when all is true.
            if (!all)
            {
                report.CustomerId.AddRange(SelectedIds);
                // No selection means no report, rather than an empty list that would cover every
                // customer.
                if (report.CustomerId.Count == 0)
                    return;
            }
            new ReportForm().ShowReport(report);
        }

        private void contextMenuStrip1_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Set on every opening from the role current at that moment.
            estimateToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateEstimate;
            orderToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateOrder;
            serviceItemToolStripMenuItem.Enabled = Core.AuthenticatedUser.Role.ServiceItemsCanCreate;
        }

        private void estimateToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // With no subscriber the click does nothing.
            if (NewEstimateRequested != null)
                NewEstimateRequested(this, EventArgs.Empty);
        }

        private void orderToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (NewOrderRequested != null)
                NewOrderRequested(this, EventArgs.Empty);
        }

        private void serviceItemToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (NewServiceItemRequested != null)
                NewServiceItemRequested(this, EventArgs.Empty);
        }
    }
}
