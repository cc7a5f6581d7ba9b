/*
 * Shows one order's checkout payments in a read-only list with their total. Assigning Id is the
 * only trigger: it clears the list and rebuilds it from DataContext, then rewrites the total
 * label.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The payments taken at checkout of order Id, read only, with their total.
    /// </summary>
    public class CheckoutHistoryUserControl : DataUserControl
    {
        private int id;
        private ListView listView;
        private Label totalLabel;

        public CheckoutHistoryUserControl()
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
                // The query runs at once in the setter, so DataContext must be usable before Id is
                // first assigned.
                loadPayments();
            }
        }

        private void loadPayments()
        {
            listView.Items.Clear();
            // Payment type names are read once per load into a lookup, not queried per row.
            var paymentTypes = DataContext.GetTable<PaymentType>().ToDictionary(p => p.Id, p => p.FriendlyName);
            // ThenBy on Id keeps payments with the same CheckoutDate in a fixed order between
            // reloads.
            var payments = DataContext.GetTable<OrderCheckoutDetail>().Where(p => p.OrderHeaderId == id).OrderBy(p => p.CheckoutDate).ThenBy(p => p.Id).ToList();
            foreach (var payment in payments)
            {
                string paymentType;
                // An unknown PaymentTypeId leaves paymentType null instead of throwing, so that
                // row gets no type name.
                paymentTypes.TryGetValue(payment.PaymentTypeId, out paymentType);
                listView.Items.Add(new ListViewItem(new[] {
                    payment.CheckoutDate.ToString("g"), paymentType,
                    payment.CreditCard == null ? string.Empty : payment.CreditCard.Name,
                    payment.Reference, payment.Notes, payment.Amount.ToString("N2") }));
            }
            // With no payments the sum is 0, so the label reads "Total: 0.00" in the current
            // culture's format.
            totalLabel.Text = string.Format("Total: {0:N2}", payments.Sum(p => p.Amount));
        }

        private void InitializeComponent()
        {
            this.listView = new ListView();
            this.totalLabel = new Label();
            this.SuspendLayout();
            // 
            // listView
            // 
            this.listView.BorderStyle = BorderStyle.None;
            this.listView.Columns.Add("Date", 120);
            this.listView.Columns.Add("Payment", 110);
            this.listView.Columns.Add("Card", 90);
            this.listView.Columns.Add("Reference", 110);
            this.listView.Columns.Add("Notes", 200);
            this.listView.Columns.Add("Amount", 90, HorizontalAlignment.Right);
            this.listView.Dock = DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.Name = "listView";
            this.listView.View = View.Details;
            // 
            // totalLabel
            // 
            this.totalLabel.Dock = DockStyle.Bottom;
            this.totalLabel.Name = "totalLabel";
            this.totalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // CheckoutHistoryUserControl
            // 
            this.Controls.Add(this.listView);
            this.Controls.Add(this.totalLabel);
            this.Name = "CheckoutHistoryUserControl";
            this.ResumeLayout(false);
        }
    }
}
