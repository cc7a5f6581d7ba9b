/*
 * Fills two grids with one customer's A/R history. Setting Id outside design mode reloads
 * everything: it clears both grids, loads the current site's transaction-type and payment-type
 * names, and lists the customer's headers newest first, each grid row tagged with its header. A
 * selection change uses that tag to fill the lower grid, but only while ShowDetail is on. The
 * transactionTypes map from the last load also names the rows in the lower grid. A double-click
 * uses the same tag to open a receipt.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The customer's account (A/R) history: every charge, payment, credit and balance forward,
    /// newest first, with the account balance. With ShowDetail the lower grid shows what the
    /// selected transaction was applied to, or what was applied to it. Double-clicking a payment
    /// shows its receipt.
    /// </summary>
    public partial class CustomerHistoryUserControl : DataUserControl
    {
        private int id;
        /// <summary>
        /// Maps a transaction type Id to its FriendlyName for the current site. It is replaced on
        /// every load and read by typeName for both grids.
        /// </summary>
        private Dictionary<int, string> transactionTypes = new Dictionary<int, string>();

        public CustomerHistoryUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int Id
        {
            get { return id; }
            set
            {
                // Stored before loading, so the loadHistory queries see the new customer. In
                // design mode the value is only stored.
                id = value;
                if (!IsDesignMode)
                    loadHistory();
            }
        }

        [DefaultValue(false)]
        public bool ShowDetail
        {
            // When panel 2 is collapsed, the selection handler still clears the lower grid but
            // skips its query.
            get { return !splitContainer1.Panel2Collapsed; }
            set { splitContainer1.Panel2Collapsed = !value; }
        }

        private string typeName(int transactionTypeId)
        {
            string name;
            // An Id missing from the map gives an empty cell instead of an exception.
            return transactionTypes.TryGetValue(transactionTypeId, out name) ? name : string.Empty;
        }

        private void loadHistory()
        {
            historyDataGridView.Rows.Clear();
            detailDataGridView.Rows.Clear();
            transactionTypes = DataContext.GetTable<TransactionType>().Where(p => p.SiteId == CurrentSiteId).ToDictionary(p => p.Id, p => p.FriendlyName);
            var paymentTypes = DataContext.GetTable<PaymentType>().Where(p => p.SiteId == CurrentSiteId).ToDictionary(p => p.Id, p => p.FriendlyName);
            var transactions = DataContext.GetTable<TransactionArHeader>().Where(p => p.CustomerId == id)
                .OrderByDescending(p => p.TransactionDate).ThenByDescending(p => p.Id).ToList();
            foreach (var t in transactions)
            {
                string method;
                // If no name is found, method stays null and the cell stays blank. A credit card
                // on the transaction overrides the payment type name.
                paymentTypes.TryGetValue(t.PaymentTypeId, out method);
                if (t.CreditCard != null)
                    method = t.CreditCard.Name;
                int row = historyDataGridView.Rows.Add(t.TransactionDate.ToShortDateString(), typeName(t.TransactionTypeId), method,
                    t.Reference, t.ReceiptNumber, t.Amount.ToString("N2"), t.CurrentBalance.ToString("N2"));
                // The selection and double-click handlers read the header back from this Tag.
                historyDataGridView.Rows[row].Tag = t;
            }
            // Sums Amount over all listed transactions, not CurrentBalance. For example, amounts
            // 100.00 and -40.00 give 60.00 in the current culture's currency format.
            balanceLabel.Text = string.Format("Balance: {0:C}", transactions.Sum(p => p.Amount));
        }

        private void historyDataGridView_SelectionChanged(object sender, EventArgs e)
        {
            // The grid clears its selection while the window disposes it, after the detail grid lost its columns.
            if (Disposing)
                return;
            // Cleared first, so with no current row or with detail hidden the lower grid ends up
            // empty.
            detailDataGridView.Rows.Clear();
            var header = historyDataGridView.CurrentRow == null ? null : historyDataGridView.CurrentRow.Tag as TransactionArHeader;
            if (!ShowDetail || header == null)
                return;
            // Matches both directions: rows belonging to this header and rows from other headers
            // whose related header is this one. They are listed oldest first.
            var details = DataContext.GetTable<TransactionArDetail>()
                .Where(p => p.TransactionArHeaderId == header.Id || p.RelatedTransactionArHeaderId == header.Id)
                .OrderBy(p => p.TransactionDate).ToList();
            foreach (var d in details)
                detailDataGridView.Rows.Add(d.TransactionDate.ToShortDateString(), typeName(d.TransactionTypeId), d.Reference, d.Amount.ToString("N2"));
        }

        private void historyDataGridView_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // A header-cell click reports a row index of -1.
            if (e.RowIndex < 0)
                return;
            // The cast holds because loadHistory tags every row with its header.
            var header = (TransactionArHeader)historyDataGridView.Rows[e.RowIndex].Tag;
            // Only a transaction with a receipt number opens a receipt; other rows ignore the
            // double-click.
            if (!string.IsNullOrEmpty(header.ReceiptNumber))
                Program.ShowReceipt(header.Id);
        }
    }
}
