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
    public class BalanceForwardForm : Form
    {
        MelriVio.Data.DataContext dataContext;
        private DateTimePicker dateTimePicker;
        private DataGridView customersDataGridView;

        public BalanceForwardForm()
        {
            InitializeComponent();
        }

        private MelriVio.Data.DataContext DataContext
        {
            get { return dataContext ?? (dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString)); }
        }

        private void BalanceForwardForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            int siteId = Settings.Default.CurrentSiteId;
            var balances = DataContext.GetTable<TransactionArHeader>().Where(p => p.SiteId == siteId)
                .Select(p => new { p.CustomerId, p.Amount }).ToList()
                .GroupBy(p => p.CustomerId).ToDictionary(g => g.Key, g => g.Sum(p => p.Amount));
            foreach (var customer in DataContext.Customers.Where(p => p.SiteId == siteId && !p.Inactive).OrderBy(p => p.LastName).ThenBy(p => p.FirstName))
            {
                decimal balance;
                balances.TryGetValue(customer.Id, out balance);
                int row = customersDataGridView.Rows.Add(customer.Id, customer.FullName, balance.ToString("N2"), null);
                customersDataGridView.Rows[row].Tag = customer.Id;
            }
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            customersDataGridView.EndEdit();
            int transactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.BalanceForward);
            int paymentTypeId = PaymentTypeWrapper.GetId(PaymentTypeKind.BalanceForward);
            foreach (DataGridViewRow row in customersDataGridView.Rows)
            {
                decimal amount;
                if (!decimal.TryParse(Convert.ToString(row.Cells[3].Value), out amount) || amount == 0)
                    continue;
                DataContext.GetTable<TransactionArHeader>().InsertOnSubmit(new TransactionArHeader
                {
                    SiteId = Settings.Default.CurrentSiteId,
                    CustomerId = (int)row.Tag,
                    TransactionDate = dateTimePicker.Value.Date,
                    TransactionTypeId = transactionTypeId,
                    PaymentTypeId = paymentTypeId,
                    Amount = amount,
                    CurrentBalance = amount,
                    Reference = "Balance forward"
                });
            }
            DataContext.SubmitChanges();
            DialogResult = DialogResult.OK;
        }

        private void customersDataGridView_CellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            decimal amount;
            if (e.ColumnIndex == 3 && !string.IsNullOrWhiteSpace(Convert.ToString(e.FormattedValue)) && !decimal.TryParse(Convert.ToString(e.FormattedValue), out amount))
                e.Cancel = true;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && dataContext != null)
                dataContext.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            dateTimePicker = new DateTimePicker();
            customersDataGridView = new DataGridView();
            var datePanel = new FlowLayoutPanel();
            var buttonPanel = new Panel();
            var okButton = new Button();
            var cancelButton = new Button();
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
            customersDataGridView.AllowUserToAddRows = false;
            customersDataGridView.AllowUserToDeleteRows = false;
            customersDataGridView.BackgroundColor = SystemColors.Window;
            customersDataGridView.Dock = DockStyle.Fill;
            customersDataGridView.RowHeadersVisible = false;
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Id", ReadOnly = true, Width = 60 });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Customer", ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Balance", ReadOnly = true });
            customersDataGridView.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Balance Forward" });
            customersDataGridView.Columns[2].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            customersDataGridView.Columns[3].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            customersDataGridView.CellValidating += new DataGridViewCellValidatingEventHandler(customersDataGridView_CellValidating);
            // 
            // okButton
            // 
            okButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            okButton.Location = new Point(408, 8);
            okButton.Size = new Size(75, 25);
            okButton.Text = "OK";
            okButton.Click += new EventHandler(okButton_Click);
            // 
            // cancelButton
            // 
            cancelButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            cancelButton.DialogResult = DialogResult.Cancel;
            cancelButton.Location = new Point(489, 8);
            cancelButton.Size = new Size(75, 25);
            cancelButton.Text = "Cancel";
            // 
            // buttonPanel
            // 
            buttonPanel.Controls.Add(okButton);
            buttonPanel.Controls.Add(cancelButton);
            buttonPanel.Dock = DockStyle.Bottom;
            buttonPanel.Height = 40;
            // 
            // BalanceForwardForm
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.FromArgb(233, 237, 241);
            CancelButton = cancelButton;
            ClientSize = new Size(584, 412);
            Controls.Add(customersDataGridView);
            Controls.Add(datePanel);
            Controls.Add(buttonPanel);
            Font = new Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            MinimizeBox = false;
            Padding = new Padding(10);
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Text = "Balance Forward";
            Load += new EventHandler(BalanceForwardForm_Load);
            ((System.ComponentModel.ISupportInitialize)customersDataGridView).EndInit();
            ResumeLayout(false);
        }
    }
}
