/*
 * Load finds the customer, shows the account balance, fills the payment method and card lists for
 * the customer's site, and collects the open charges. Every edit of the amount reruns the
 * allocation into the grid. OK validates the input, allocates again, builds the payment and its
 * details, lowers each charge's balance, saves it all with one SubmitChanges and offers the
 * receipt. The charges list is the shared state: Load sets it, and allocate, applyAmount and the
 * OK handler read it.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Takes a payment on a customer's account. The payment is applied to the customer's open
    /// charges, oldest first; it is stored as a Payment A/R transaction with one detail per charge
    /// it pays, and each charge's current balance drops by the part applied to it. Whatever is not
    /// applied stays on the payment as a credit balance.
    /// </summary>
    public class PaymentForm : AccountForm
    {
        /// <summary>
        /// Open charges, oldest first; null until Load runs, which applyAmount checks for.
        /// </summary>
        private List<TransactionArHeader> charges;
        private Label customerLabel;
        private DateTimePicker dateTimePicker;
        private ComboBox paymentTypeComboBox;
        private ComboBox creditCardComboBox;
        private TextBox amountTextBox;
        private TextBox referenceTextBox;
        private TextBox notesTextBox;
        private DataGridView chargesDataGridView;

        public PaymentForm()
        {
            InitializeComponent();
        }

        public int CustomerId { get; set; }

        /// <summary>
        /// Text that does not parse as a decimal counts as 0, so nothing is applied in the grid and
        /// OK refuses the payment.
        /// </summary>
        private decimal amount
        {
            get
            {
                decimal value;
                return decimal.TryParse(amountTextBox.Text, out value) ? value : 0;
            }
        }

        private void PaymentForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            // A customer not saved yet has no account to pay on.
            var customer = DataContext.Customers.FirstOrDefault(p => p.Id == CustomerId);
            if (customer == null)
            {
                Close();
                return;
            }
            var transactions = DataContext.GetTable<TransactionArHeader>().Where(p => p.CustomerId == CustomerId);
            // Sums every transaction of the customer, charges and payments alike; a customer with
            // none shows 0.
            decimal balance = transactions.Select(p => p.Amount).ToList().Sum();
            customerLabel.Text = string.Format("{0}    Balance: {1:C}", customer.FullName, balance);
            Text = string.Format("Payment - {0}", customer.FullName);

            // Charge, Credit and Balance Forward are how amounts reach the account, not ways to pay.
            var notPayments = new[] { PaymentTypeKind.Charge, PaymentTypeKind.Credit, PaymentTypeKind.BalanceForward }.Select(p => PaymentTypeWrapper.GetId(p)).ToList();
            // The first ToList loads the site's active types, so the Id filter against the
            // excluded kinds runs in memory.
            paymentTypeComboBox.DataSource = DataContext.GetTable<PaymentType>()
                .Where(p => p.SiteId == customer.SiteId && !p.Inactive).ToList()
                .Where(p => !notPayments.Contains(p.Id)).OrderBy(p => p.FriendlyName).ToList();
            creditCardComboBox.DataSource = DataContext.CreditCards.Where(p => p.SiteId == customer.SiteId).OrderBy(p => p.Name).ToList();

            // Keeps only rows with a positive balance; Id breaks ties between charges on the same
            // date, so the order stays fixed.
            charges = transactions.Where(p => p.CurrentBalance > 0).OrderBy(p => p.TransactionDate).ThenBy(p => p.Id).ToList();
            // The amount starts at the whole open balance, which would pay every charge.
            amountTextBox.Text = Math.Max(0, charges.Sum(p => p.CurrentBalance)).ToString("N2");
            applyAmount();
        }

        /// <summary>
        /// Spreads the amount over the open charges, oldest first: 150.00 on charges of 100.00 and
        /// 80.00 pays the first and leaves 30.00 on the second.
        /// </summary>
        private Dictionary<TransactionArHeader, decimal> allocate()
        {
            var applied = new Dictionary<TransactionArHeader, decimal>();
            decimal left = amount;
            foreach (var charge in charges)
            {
                decimal part = Math.Min(left, charge.CurrentBalance);
                // Every charge has a positive balance, so part reaches zero only when the amount
                // is used up; a zero or negative amount gives an empty map.
                if (part <= 0)
                    break;
                applied.Add(charge, part);
                left -= part;
            }
            return applied;
        }

        private void applyAmount()
        {
            if (charges == null)
                return;
            var applied = allocate();
            chargesDataGridView.Rows.Clear();
            foreach (var charge in charges)
            {
                decimal part;
                // Charges the amount does not reach are missing from the map and show 0.00.
                applied.TryGetValue(charge, out part);
                chargesDataGridView.Rows.Add(charge.TransactionDate.ToShortDateString(), charge.Reference, charge.Amount.ToString("N2"), charge.CurrentBalance.ToString("N2"), part.ToString("N2"));
            }
        }

        private void paymentTypeComboBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            var paymentType = paymentTypeComboBox.SelectedItem as PaymentType;
            // The card list is enabled only for the credit card payment type; OK reads that state
            // to decide whether a card is required.
            creditCardComboBox.Enabled = paymentType != null && paymentType.Id == PaymentTypeWrapper.GetId(PaymentTypeKind.CreditCard);
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            var paymentType = paymentTypeComboBox.SelectedItem as PaymentType;
            var creditCard = creditCardComboBox.Enabled ? creditCardComboBox.SelectedItem as CreditCard : null;
            // Checks the amount, then the method, then the card, and shows only the first problem.
            string message = amount <= 0 ? "The amount must be more than zero."
                : paymentType == null ? "Choose a method of payment."
                : creditCardComboBox.Enabled && creditCard == null ? "Choose a credit card." : null;
            if (message != null)
            {
                MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // Allocated again from the current amount rather than read back from the grid.
            var applied = allocate();
            int paymentTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Payment);
            // Stored as a negative amount, against the positive charges it pays.
            var payment = NewTransaction(CustomerId, dateTimePicker.Value, paymentTypeId, paymentType.Id, -amount, referenceTextBox.Text);
            payment.CreditCardId = creditCard == null ? (int?)null : creditCard.Id;
            // The unapplied rest stays as a negative balance: 200.00 on charges of 100.00 and
            // 80.00 applies 180.00 and leaves -20.00 as credit.
            payment.CurrentBalance = -(amount - applied.Values.Sum());
            payment.Notes = notesTextBox.Text;
            payment.ReceiptNumber = new CompanyControls(Settings.Default.ConnectionString, Settings.Default.CurrentSiteId).NextDocumentNumber(OrderDocumentType.Receipt);
            foreach (var pair in applied)
            {
                // Each detail records the part paid, negated, and links back to the charge and its
                // order.
                payment.TransactionArDetails.Add(new TransactionArDetail
                {
                    Amount = -pair.Value,
                    RelatedTransactionArHeaderId = pair.Key.Id,
                    OrderHeaderId = pair.Key.OrderHeaderId,
                    Reference = pair.Key.Reference,
                    TransactionDate = payment.TransactionDate,
                    TransactionTypeId = paymentTypeId
                });
                // The charges come from the same DataContext, so their lower balances are saved
                // with the payment by the SubmitChanges below.
                pair.Key.CurrentBalance -= pair.Value;
            }
            DataContext.GetTable<TransactionArHeader>().InsertOnSubmit(payment);
            DataContext.SubmitChanges();

            if (MessageBox.Show(string.Format("Payment {0} recorded. Show the receipt?", payment.ReceiptNumber), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
                Program.ShowReceipt(payment.Id);
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            customerLabel = new Label();
            dateTimePicker = new DateTimePicker();
            paymentTypeComboBox = new ComboBox();
            creditCardComboBox = new ComboBox();
            amountTextBox = new TextBox();
            referenceTextBox = new TextBox();
            notesTextBox = new TextBox();
            chargesDataGridView = new DataGridView();
            var fieldsPanel = new TableLayoutPanel();
            ((System.ComponentModel.ISupportInitialize)chargesDataGridView).BeginInit();
            SuspendLayout();
            // 
            // customerLabel
            // 
            customerLabel.Dock = DockStyle.Top;
            customerLabel.Font = new Font("Segoe UI", 9.75F, FontStyle.Bold);
            customerLabel.Height = 28;
            customerLabel.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // fieldsPanel
            // 
            fieldsPanel.ColumnCount = 2;
            fieldsPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 120F));
            fieldsPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            fieldsPanel.Dock = DockStyle.Top;
            fieldsPanel.Height = 200;
            var fields = new Control[] { dateTimePicker, paymentTypeComboBox, creditCardComboBox, amountTextBox, referenceTextBox, notesTextBox };
            var captions = new[] { "Date:", "Method of payment:", "Credit card:", "Amount:", "Reference:", "Notes:" };
            for (int i = 0; i < fields.Length; i++)
            {
                fieldsPanel.Controls.Add(new Label { Text = captions[i], AutoSize = true, Anchor = AnchorStyles.Left }, 0, i);
                fields[i].Width = 220;
                fieldsPanel.Controls.Add(fields[i], 1, i);
            }
            dateTimePicker.Format = DateTimePickerFormat.Short;
            paymentTypeComboBox.DropDownStyle = ComboBoxStyle.DropDownList;
            paymentTypeComboBox.DisplayMember = "FriendlyName";
            paymentTypeComboBox.SelectedIndexChanged += new EventHandler(paymentTypeComboBox_SelectedIndexChanged);
            creditCardComboBox.DropDownStyle = ComboBoxStyle.DropDownList;
            creditCardComboBox.DisplayMember = "Name";
            amountTextBox.TextAlign = HorizontalAlignment.Right;
            amountTextBox.Width = 100;
            amountTextBox.TextChanged += (s, e) => applyAmount();
            notesTextBox.Multiline = true;
            notesTextBox.Height = 40;
            notesTextBox.Width = 400;
            // 
            // chargesDataGridView
            // 
            InitializeGrid(chargesDataGridView);
            chargesDataGridView.ReadOnly = true;
            chargesDataGridView.ColumnCount = 5;
            var headers = new[] { "Date", "Reference", "Amount", "Balance", "Applied" };
            for (int i = 0; i < headers.Length; i++)
            {
                chargesDataGridView.Columns[i].HeaderText = headers[i];
                if (i >= 2)
                    chargesDataGridView.Columns[i].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            }
            chargesDataGridView.Columns[1].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            // 
            // PaymentForm
            // 
            AcceptButton = InitializeDialog(new Size(584, 507), okButton_Click, chargesDataGridView, fieldsPanel, customerLabel);
            Icon = Resources.Customer_16x16.ToIcon(16, true);
            Text = "Payment";
            Load += new EventHandler(PaymentForm_Load);
            ((System.ComponentModel.ISupportInitialize)chargesDataGridView).EndInit();
            ResumeLayout(false);
        }
    }
}
