/*
 * Lists a customer's non-void invoices and credits, newest DocumentDate first, with their
 * subtotal, combined taxes and total, plus a label with the sum of all totals. Setting Id outside
 * design mode reloads the grid. Each row is tagged with its order Id, and a double-click opens
 * that order in a new OrderForm.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// What the customer has bought: the customer's invoices and credits, newest first, with
    /// their totals. Double-clicking one opens it.
    /// </summary>
    public partial class CustomerSalesHistoryUserControl : DataUserControl
    {
        private int id;

        public CustomerSalesHistoryUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int Id
        {
            get { return id; }
            set
            {
                id = value;
                if (!IsDesignMode)
                    loadSales();
            }
        }

        private void loadSales()
        {
            salesDataGridView.Rows.Clear();
            var documents = DataContext.OrderHeaders
                .Where(p => p.OrderDetailCustomer.CustomerId == id && p.StatusId != (int)OrderStatus.Void
                    && (p.DocumentTypeId == (int)OrderDocumentType.Invoice || p.DocumentTypeId == (int)OrderDocumentType.Credit))
                .OrderByDescending(p => p.DocumentDate).ToList();
            foreach (var d in documents)
            {
                // A missing DocumentDate shows as blank, and a missing service item shows as an
                // empty cell.
                int row = salesDataGridView.Rows.Add(d.DocumentDate.HasValue ? d.DocumentDate.Value.ToShortDateString() : string.Empty, d.DocumentNumber,
                    d.DocumentTypeDescription, d.OrderDetailServiceItem == null ? string.Empty : d.OrderDetailServiceItem.ServiceItem.DisplayName,
                    d.SubTotal.ToString("N2"), (d.Tax1 + d.Tax2).ToString("N2"), d.Total.ToString("N2"));
                // An int Id, which the double-click handler unboxes.
                salesDataGridView.Rows[row].Tag = d.Id;
            }
            // Credits are summed with their stored Total, same as invoices.
            totalLabel.Text = string.Format("Total sales: {0:C}", documents.Sum(p => p.Total));
        }

        private void salesDataGridView_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            // A row index of -1 is the header row.
            if (e.RowIndex < 0)
                return;
            var form = new OrderForm();
            form.Id = (int)salesDataGridView.Rows[e.RowIndex].Tag;
            // Show is non-modal, so several orders can be open at once.
            form.Show();
        }
    }
}
