/*
 * Charges interest on overdue customer accounts. On load, the site's default rate is filled in and
 * calculate is hooked to the date, rate and days controls. Each time one changes, calculate
 * rebuilds the grid: one row per customer, with a check box, and the customer and interest kept in
 * the row's Tag. OK reads the checked rows from those Tags, asks for confirmation and submits one
 * charge per customer together.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Charges interest on overdue accounts: for every active customer who is charged interest,
    /// the open balance of charges older than the grace days is overdue, and the rate (per run,
    /// in percent) of it is added to the account as a new charge dated the as-at date.
    /// </summary>
    public class InterestForm : AccountForm
    {
        private DateTimePicker asAtDateTimePicker;
        private NumericUpDown rateNumericUpDown;
        private NumericUpDown daysNumericUpDown;
        private DataGridView customersDataGridView;

        public InterestForm()
        {
            InitializeComponent();
        }

        private void InterestForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;
            // The default rate is set before the ValueChanged handlers are attached, so setting it
            // does not run calculate an extra time.
            rateNumericUpDown.Value = (decimal)Program.CurrentSite.Setting.DefaultInterestRate;
            asAtDateTimePicker.ValueChanged += (s, a) => calculate();
            rateNumericUpDown.ValueChanged += (s, a) => calculate();
            daysNumericUpDown.ValueChanged += (s, a) => calculate();
            calculate();
        }

        /// <summary>
        /// Lists the customers with an overdue balance; 1.5% on 200.00 overdue gives 3.00.
        /// </summary>
        private void calculate()
        {
            // For example, as at 31 March with 30 days gives a cutoff of 1 March; only charges
            // dated before 1 March count.
            DateTime cutoff = asAtDateTimePicker.Value.Date.AddDays(-(double)daysNumericUpDown.Value);
            // ToList loads the matching rows, so grouping by customer and sorting by name run in
            // memory.
            var overdue = DataContext.GetTable<TransactionArHeader>()
                .Where(p => p.SiteId == Settings.Default.CurrentSiteId && p.CurrentBalance > 0 && p.TransactionDate < cutoff
                    && p.Customer.ChargeInterest && !p.Customer.Inactive)
                .ToList()
                .GroupBy(p => p.Customer)
                .OrderBy(g => g.Key.LastName).ThenBy(g => g.Key.FirstName);

            customersDataGridView.Rows.Clear();
            foreach (var customer in overdue)
            {
                decimal balance = customer.Sum(p => p.CurrentBalance);
                // Midpoints round away from zero: 0.5% of 1.00 is 0.005, which gives 0.01.
                decimal interest = Math.Round(balance * rateNumericUpDown.Value / 100m, 2, MidpointRounding.AwayFromZero);
                // A row is ticked only when its interest is above zero; at a 0% rate every row
                // starts unticked.
                int row = customersDataGridView.Rows.Add(interest > 0, customer.Key.FullName, balance.ToString("N2"), interest.ToString("N2"));
                customersDataGridView.Rows[row].Tag = Tuple.Create(customer.Key, interest);
            }
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // Commits a check box still being edited, so its new state is the one read below.
            customersDataGridView.EndEdit();
            // Zero interest is filtered out again, so ticking a zero row charges nothing.
            var rows = customersDataGridView.Rows.Cast<DataGridViewRow>()
                .Where(r => (bool)r.Cells[0].Value).Select(r => (Tuple<Customer, decimal>)r.Tag).Where(t => t.Item2 > 0).ToList();
            // With nothing to charge, the dialog stays open.
            if (rows.Count == 0)
                return;
            if (MessageBox.Show(string.Format("Charge interest of {0:N2} to {1} customers?", rows.Sum(t => t.Item2), rows.Count), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;

            int chargeTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Charge);
            int paymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.Charge);
            foreach (var row in rows)
            {
                DataContext.GetTable<TransactionArHeader>().InsertOnSubmit(NewTransaction(row.Item1.Id, asAtDateTimePicker.Value.Date, chargeTypeId, paymentTypeId, row.Item2,
                    string.Format("Interest {0:N2}%", rateNumericUpDown.Value)));
            }
            DataContext.SubmitChanges();
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            asAtDateTimePicker = new DateTimePicker();
            rateNumericUpDown = new NumericUpDown();
            daysNumericUpDown = new NumericUpDown();
            customersDataGridView = new DataGridView();
            var optionsPanel = new FlowLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)rateNumericUpDown).BeginInit();
            ((System.ComponentModel.ISupportInitialize)daysNumericUpDown).BeginInit();
            ((System.ComponentModel.ISupportInitialize)customersDataGridView).BeginInit();
            SuspendLayout();
            // 
            // optionsPanel
            // 
            optionsPanel.Dock = DockStyle.Top;
            optionsPanel.Height = 34;
            optionsPanel.Controls.Add(new Label { Text = "As at:", AutoSize = true, Margin = new Padding(3, 6, 3, 0) });
            optionsPanel.Controls.Add(asAtDateTimePicker);
            optionsPanel.Controls.Add(new Label { Text = "Rate (%):", AutoSize = true, Margin = new Padding(12, 6, 3, 0) });
            optionsPanel.Controls.Add(rateNumericUpDown);
            optionsPanel.Controls.Add(new Label { Text = "Overdue after (days):", AutoSize = true, Margin = new Padding(12, 6, 3, 0) });
            optionsPanel.Controls.Add(daysNumericUpDown);
            asAtDateTimePicker.Format = DateTimePickerFormat.Short;
            asAtDateTimePicker.Width = 100;
            rateNumericUpDown.DecimalPlaces = 2;
            rateNumericUpDown.Width = 70;
            daysNumericUpDown.Maximum = 365;
            daysNumericUpDown.Value = 30;
            daysNumericUpDown.Width = 60;
            // 
            // customersDataGridView
            // 
            InitializeGrid(customersDataGridView);
            customersDataGridView.Columns.Add(new DataGridViewCheckBoxColumn { HeaderText = "Charge", Width = 60 });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Customer", ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Overdue", ReadOnly = true });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Interest", ReadOnly = true });
            customersDataGridView.Columns[2].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            customersDataGridView.Columns[3].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            // 
            // InterestForm
            // 
            AcceptButton = InitializeDialog(new Size(584, 412), okButton_Click, customersDataGridView, optionsPanel);
            Icon = Resources.base_interest_32x32.ToIcon(16, true);
            Text = "Interest";
            Load += new EventHandler(InterestForm_Load);
            ((System.ComponentModel.ISupportInitialize)rateNumericUpDown).EndInit();
            ((System.ComponentModel.ISupportInitialize)daysNumericUpDown).EndInit();
            ((System.ComponentModel.ISupportInitialize)customersDataGridView).EndInit();
            ResumeLayout(false);
        }
    }
}
