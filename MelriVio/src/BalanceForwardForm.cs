/*
 * Enters an opening balance for each active customer of the current site. Load shows each customer
 * with the sum of all their receivable amounts for the site. OK reads the Balance Forward column
 * of every row and queues one transaction per usable amount through NewTransaction. It then saves
 * all of them in one SubmitChanges. The row's Tag carries the customer Id from Load to OK.
 * CellValidating keeps text that is not a number out of the editable column.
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
    /// Enters opening balances: each amount typed against a customer is added to the account as a
    /// Balance Forward transaction dated the chosen date. A negative amount is a credit.
    /// </summary>
    public class BalanceForwardForm : AccountForm
    {
        private DateTimePicker dateTimePicker;
        private DataGridView customersDataGridView;

        public BalanceForwardForm()
        {
            InitializeComponent();
        }

        private void BalanceForwardForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            int siteId = Settings.Default.CurrentSiteId;
            // The amounts are fetched first and then grouped and summed in memory, one total per
            // customer; amounts of 100 and -30 give a balance of 70.
            var balances = DataContext.GetTable<TransactionArHeader>().Where(p => p.SiteId == siteId)
                .Select(p => new { p.CustomerId, p.Amount }).ToList()
                .GroupBy(p => p.CustomerId).ToDictionary(g => g.Key, g => g.Sum(p => p.Amount));
            foreach (var customer in DataContext.Customers.Where(p => p.SiteId == siteId && !p.Inactive).OrderBy(p => p.LastName).ThenBy(p => p.FirstName))
            {
                decimal balance;
                // A customer with no transactions is not in the dictionary, so balance stays 0 and
                // shows as "0.00".
                balances.TryGetValue(customer.Id, out balance);
                int row = customersDataGridView.Rows.Add(customer.Id, customer.FullName, balance.ToString("N2"), null);
                customersDataGridView.Rows[row].Tag = customer.Id;
            }
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // Commits a cell still being edited, so the amount typed last is not lost.
            customersDataGridView.EndEdit();
            int transactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.BalanceForward);
            int paymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.BalanceForward);
            foreach (DataGridViewRow row in customersDataGridView.Rows)
            {
                decimal amount;
                // Blank, unparseable or zero amounts are skipped; "-25" becomes a credit of 25.
                if (!decimal.TryParse(Convert.ToString(row.Cells[3].Value), out amount) || amount == 0)
                    continue;
                // Date drops the picker's time part, so every transaction is dated midnight of the
                // chosen day.
                DataContext.GetTable<TransactionArHeader>().InsertOnSubmit(NewTransaction((int)row.Tag, dateTimePicker.Value.Date, transactionTypeId, paymentTypeId, amount, "Balance forward"));
            }
            DataContext.SubmitChanges();
            DialogResult = DialogResult.OK;
        }

        private void customersDataGridView_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            decimal amount;
            // Blank text is allowed and means no entry; cancelling keeps the focus in the cell
            // until the text parses.
            if (e.ColumnIndex == 3 && !string.IsNullOrWhiteSpace(Convert.ToString(e.FormattedValue)) && !decimal.TryParse(Convert.ToString(e.FormattedValue), out amount))
                e.Cancel = true;
        }

        private void InitializeComponent()
        {
            dateTimePicker = new DateTimePicker();
            customersDataGridView = new DataGridView();
            var datePanel = new FlowLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)customersDataGridView).BeginInit();
            SuspendLayout();
            // 
            // datePanel
            // 
            datePanel.Dock = DockStyle.Top;
            datePanel.Height = 34;
            datePanel.Controls.Add(new Label { Text = "Date:", AutoSize = true, Margin = new Padding(3, 6, 3, 0) });
            datePanel.Controls.Add(dateTimePicker);
            dateTimePicker.Format = DateTimePickerFormat.Short;
            dateTimePicker.Width = 100;
            // 
            // customersDataGridView
            // 
            InitializeGrid(customersDataGridView);
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Id", ReadOnly = true, Width = 60 });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Customer", ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Balance", ReadOnly = true });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Balance Forward" });
            customersDataGridView.Columns[2].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            customersDataGridView.Columns[3].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            customersDataGridView.CellValidating += new DataGridViewCellValidatingEventHandler(customersDataGridView_CellValidating);
            // 
            // BalanceForwardForm
            // 
            InitializeDialog(new Size(584, 412), okButton_Click, customersDataGridView, datePanel);
            Text = "Balance Forward";
            Load += new EventHandler(BalanceForwardForm_Load);
            ((System.ComponentModel.ISupportInitialize)customersDataGridView).EndInit();
            ResumeLayout(false);
        }
    }
}
