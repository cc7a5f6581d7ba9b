/*
 * Collects payments of one order document in memory and saves them together on OK. Load computes
 * the balance still due, negative for a credit, and fills the payment type and card lists. Each
 * Add checks the amount against remaining and appends a Payment. updateDisplay then rebuilds the
 * list view from the payments list. OK turns every payment into a checkout detail and every charge
 * into a receivable, then changes the order status only if nothing remains. It submits everything
 * through the one DataContext that loaded the order.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Takes payment of invoice OrderId, or pays out the refund of a credit: one or more payments
    /// (split) by the site's payment types, card payments with their card, and charges to the
    /// customer's account, which go to accounts receivable and may print a receipt. OK records
    /// the payments and moves the document on: fully paid invoices to FullCheckout (or
    /// ChargedToAccount when a charge is part of it), refunded credits to Closed.
    /// </summary>
    public class CheckoutForm : Form
    {
        /// <summary>
        /// A payment waiting for OK; nothing reaches the database before then.
        /// </summary>
        private class Payment
        {
            public PaymentType PaymentType;
            public CreditCard CreditCard;
            public decimal Amount;
            public string Reference;
        }

        /// <summary>
        /// Opened in Load and kept until Dispose, because OK changes entities this context loaded.
        /// </summary>
        private MelriVio.Data.DataContext dataContext;
        private OrderHeader order;
        /// <summary>
        /// Fixed at load; remaining subtracts the pending payments from it.
        /// </summary>
        private decimal balanceDue;
        private readonly List<Payment> payments = new List<Payment>();
        /// <summary>
        /// Caches each kind's Id so GetId runs once per kind for the form.
        /// </summary>
        private readonly Dictionary<PaymentTypeKind, int> paymentTypeIds = new Dictionary<PaymentTypeKind, int>();

        private Label documentLabel;
        private Label totalLabel;
        private Label dueLabel;
        private ComboBox paymentTypeComboBox;
        private ComboBox creditCardComboBox;
        private TextBox amountTextBox;
        private TextBox referenceTextBox;
        private Button addButton;
        private ListView paymentsListView;
        private Button removeButton;
        private CheckBox receiptCheckBox;
        private Button okButton;
        private Button cancelButton;

        public CheckoutForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Must be set before the form loads; an unknown Id ends the dialog with Cancel.
        /// </summary>
        public int OrderId { get; set; }

        private Customer customer
        {
            get { return order.OrderDetailCustomer == null ? null : order.OrderDetailCustomer.Customer; }
        }

        private PaymentType selectedPaymentType
        {
            get { return paymentTypeComboBox.SelectedItem as PaymentType; }
        }

        /// <summary>
        /// Example: 70 due with a 20 card payment pending leaves 50; it is 0 once fully paid.
        /// </summary>
        private decimal remaining
        {
            get { return balanceDue - payments.Sum(p => p.Amount); }
        }

        private bool isPaymentType(PaymentType paymentType, PaymentTypeKind kind)
        {
            int id;
            if (!paymentTypeIds.TryGetValue(kind, out id))
                paymentTypeIds[kind] = id = PaymentTypeWrapper.GetId(kind);
            // Returns false for a null type, after the Id has still been looked up and cached.
            return paymentType != null && paymentType.Id == id;
        }

        private void CheckoutForm_Load(object sender, EventArgs e)
        {
            dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString);
            order = dataContext.OrderHeaders.Where(p => p.Id == OrderId).FirstOrDefault();
            if (order == null)
            {
                DialogResult = DialogResult.Cancel;
                return;
            }

            // A credit's balance is negative: the refund paid out.
            balanceDue = order.Total - order.OrderCheckoutDetails.Sum(p => p.Amount);
            // Paid is Total minus balanceDue; for a total of 120 with 50 paid earlier, balanceDue
            // is 70.
            documentLabel.Text = string.Format("{0} {1}  {2}", order.DocumentTypeDescription, order.DocumentNumber, customer == null ? string.Empty : customer.FullName);
            totalLabel.Text = string.Format("Total: {0:N2}    Paid: {1:N2}", order.Total, order.Total - balanceDue);

            // Balance forward and credit are bookkeeping types, not ways to pay; charging needs a
            // customer allowed to charge and is not a way to refund.
            int siteId = Settings.Default.CurrentSiteId;
            // The first ToList runs the query; isPaymentType is applied only afterwards, in
            // memory.
            paymentTypeComboBox.DataSource = dataContext.GetTable<PaymentType>().Where(p => p.SiteId == siteId && !p.Inactive).ToList()
                .Where(p => !isPaymentType(p, PaymentTypeKind.BalanceForward) && !isPaymentType(p, PaymentTypeKind.Credit)
                    && (!isPaymentType(p, PaymentTypeKind.Charge) || (customer != null && customer.AllowCharge && balanceDue > 0)))
                .OrderBy(p => p.FriendlyName).ToList();
            creditCardComboBox.DataSource = dataContext.CreditCards.Where(p => p.SiteId == siteId).OrderBy(p => p.Name).ToList();
            updateDisplay();
        }

        private void updateDisplay()
        {
            // The amount box is prefilled with remaining, so pressing Add pays off the rest.
            dueLabel.Text = string.Format(balanceDue < 0 ? "Refund due: {0:N2}" : "Balance due: {0:N2}", Math.Abs(remaining));
            amountTextBox.Text = remaining.ToString("N2");
            paymentsListView.Items.Clear();
            // The list is rebuilt in payments order, so a list index equals the payments index
            // that removeButton_Click uses.
            foreach (var payment in payments)
                paymentsListView.Items.Add(new ListViewItem(new[] { payment.PaymentType.FriendlyName,
                    payment.CreditCard == null ? string.Empty : payment.CreditCard.Name, payment.Reference, payment.Amount.ToString("N2") }));
            // The receipt option is only offered while a charge is pending.
            receiptCheckBox.Enabled = payments.Any(p => isPaymentType(p.PaymentType, PaymentTypeKind.Charge));
            // One payment is enough to enable OK, even if it does not cover the balance.
            okButton.Enabled = payments.Count > 0;
        }

        private void paymentTypeComboBox_SelectedIndexChanged(object sender, EventArgs e)
        {
            // addButton_Click reads this Enabled state to decide whether a card is required.
            creditCardComboBox.Enabled = isPaymentType(selectedPaymentType, PaymentTypeKind.CreditCard);
        }

        /// <summary>
        /// Adds a payment of at most the amount still due (of the same sign). Cash beyond it is
        /// taken as tendered and the change is shown.
        /// </summary>
        private void addButton_Click(object sender, EventArgs e)
        {
            decimal amount;
            // The sign must match remaining, so a credit takes negative amounts; once remaining is
            // 0, every amount is refused.
            if (selectedPaymentType == null || !decimal.TryParse(amountTextBox.Text, out amount) || amount == 0 || Math.Sign(amount) != Math.Sign(remaining))
            {
                MessageBox.Show(this, "Enter a payment type and an amount.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            if (Math.Abs(amount) > Math.Abs(remaining))
            {
                if (!isPaymentType(selectedPaymentType, PaymentTypeKind.Cash))
                {
                    MessageBox.Show(this, string.Format("The amount is more than the {0:N2} due.", Math.Abs(remaining)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                MessageBox.Show(this, string.Format("Change: {0:N2}", Math.Abs(amount - remaining)), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
                // Example: 30 due and 50 cash shows change of 20 and records 30.
                amount = remaining;
            }

            var creditCard = creditCardComboBox.Enabled ? creditCardComboBox.SelectedItem as CreditCard : null;
            if (creditCardComboBox.Enabled && creditCard == null)
            {
                MessageBox.Show(this, "Choose the credit card.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }

            // A charge may not take the customer's account over its limit (0 = no limit).
            if (isPaymentType(selectedPaymentType, PaymentTypeKind.Charge) && customer.MaxBalance > 0)
            {
                int customerId = customer.Id;
                // Sums CurrentBalance of all the customer's receivables; the nullable sum gives 0
                // when there are none.
                var balance = dataContext.GetTable<TransactionArHeader>().Where(p => p.CustomerId == customerId).Sum(p => (decimal?)p.CurrentBalance) ?? 0;
                // Example: a balance of 400 plus a charge of 150 exceeds a limit of 500, so the
                // charge is refused.
                if (balance + amount > customer.MaxBalance)
                {
                    MessageBox.Show(this, string.Format("Charging {0:N2} takes the account balance of {1:N2} over its limit of {2:N2}.", amount, balance, customer.MaxBalance),
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
            }

            payments.Add(new Payment { PaymentType = selectedPaymentType, CreditCard = creditCard, Amount = amount, Reference = referenceTextBox.Text.Trim() });
            referenceTextBox.Clear();
            updateDisplay();
        }

        private void removeButton_Click(object sender, EventArgs e)
        {
            if (paymentsListView.SelectedIndices.Count == 0)
                return;
            // Only the first selected index is used; the list allows one selection.
            payments.RemoveAt(paymentsListView.SelectedIndices[0]);
            updateDisplay();
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // One timestamp is shared by every record written in this checkout.
            var now = DateTime.Now;
            int? customerId = customer == null ? (int?)null : customer.Id;
            TransactionArHeader charge = null;
            foreach (var payment in payments)
            {
                // Each payment becomes a checkout detail on the order, including the order's
                // service item when it has one.
                order.OrderCheckoutDetails.Add(new OrderCheckoutDetail
                {
                    Amount = payment.Amount,
                    CheckoutDate = now,
                    PaymentTypeId = payment.PaymentType.Id,
                    CreditCardId = payment.CreditCard == null ? (int?)null : payment.CreditCard.Id,
                    CustomerId = customerId,
                    Reference = payment.Reference,
                    ServiceItemId = order.OrderDetailServiceItem == null ? (int?)null : order.OrderDetailServiceItem.ServiceItemId
                });

                // A charge is owed on account: a receivable for the document's customer.
                if (isPaymentType(payment.PaymentType, PaymentTypeKind.Charge))
                {
                    // A new receivable is built for each charge; charge keeps the last one, which
                    // decides the status and the receipt.
                    charge = new TransactionArHeader
                    {
                        Amount = payment.Amount,
                        CurrentBalance = payment.Amount,
                        PaymentTypeId = payment.PaymentType.Id,
                        Reference = order.DocumentNumber,
                        Notes = payment.Reference,
                        SiteId = Settings.Default.CurrentSiteId,
                        TransactionDate = now,
                        TransactionTypeId = TransactionTypeWrapper.GetId(TransactionTypeKind.Charge),
                        CustomerId = customerId.Value,
                        ReceiptNumber = new CompanyControls(Settings.Default.ConnectionString, Settings.Default.CurrentSiteId).NextDocumentNumber(OrderDocumentType.Receipt)
                    };
                    // The detail ties the receivable to this order and document number.
                    charge.TransactionArDetails.Add(new TransactionArDetail
                    {
                        Amount = payment.Amount,
                        OrderHeaderId = order.Id,
                        Reference = order.DocumentNumber,
                        TransactionDate = now,
                        TransactionTypeId = charge.TransactionTypeId
                    });
                    order.TransactionArHeaders.Add(charge);
                }
            }

            // A partial checkout records its payments but leaves the status as it was.
            if (remaining == 0)
            {
                if (order.DocumentType == OrderDocumentType.Credit)
                    order.Status = OrderStatus.Closed;
                else
                    order.Status = charge != null ? OrderStatus.ChargedToAccount : OrderStatus.FullCheckout;
            }
            // One submit saves the details, receivables and status together.
            dataContext.SubmitChanges();

            // This runs after the submit, so charge.Id is read once the changes are saved.
            if (charge != null && receiptCheckBox.Checked)
                Program.ShowReceipt(charge.Id);

            DialogResult = DialogResult.OK;
        }

        protected override void Dispose(bool disposing)
        {
            // Null when the form was disposed without loading.
            if (disposing && dataContext != null)
                dataContext.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// AcceptButton is Add, so Enter adds a payment; checking out needs the Checkout button.
        /// </summary>
        private void InitializeComponent()
        {
            var paymentTypeLabel = new Label();
            var creditCardLabel = new Label();
            var amountLabel = new Label();
            var referenceLabel = new Label();
            this.documentLabel = new Label();
            this.totalLabel = new Label();
            this.dueLabel = new Label();
            this.paymentTypeComboBox = new ComboBox();
            this.creditCardComboBox = new ComboBox();
            this.amountTextBox = new TextBox();
            this.referenceTextBox = new TextBox();
            this.addButton = new Button();
            this.paymentsListView = new ListView();
            this.removeButton = new Button();
            this.receiptCheckBox = new CheckBox();
            this.okButton = new Button();
            this.cancelButton = new Button();
            this.SuspendLayout();
            // 
            // summary
            // 
            this.documentLabel.AutoSize = true;
            this.documentLabel.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold);
            this.documentLabel.Location = new System.Drawing.Point(12, 12);
            this.totalLabel.AutoSize = true;
            this.totalLabel.Location = new System.Drawing.Point(12, 36);
            this.dueLabel.AutoSize = true;
            this.dueLabel.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold);
            this.dueLabel.Location = new System.Drawing.Point(12, 56);
            // 
            // payment entry
            // 
            paymentTypeLabel.AutoSize = true;
            paymentTypeLabel.Location = new System.Drawing.Point(12, 90);
            paymentTypeLabel.Text = "Payment:";
            this.paymentTypeComboBox.DisplayMember = "FriendlyName";
            this.paymentTypeComboBox.DropDownStyle = ComboBoxStyle.DropDownList;
            this.paymentTypeComboBox.Location = new System.Drawing.Point(90, 87);
            this.paymentTypeComboBox.Size = new System.Drawing.Size(150, 21);
            this.paymentTypeComboBox.TabIndex = 0;
            this.paymentTypeComboBox.SelectedIndexChanged += new EventHandler(this.paymentTypeComboBox_SelectedIndexChanged);
            creditCardLabel.AutoSize = true;
            creditCardLabel.Location = new System.Drawing.Point(250, 90);
            creditCardLabel.Text = "Card:";
            this.creditCardComboBox.DisplayMember = "Name";
            this.creditCardComboBox.DropDownStyle = ComboBoxStyle.DropDownList;
            this.creditCardComboBox.Enabled = false;
            this.creditCardComboBox.Location = new System.Drawing.Point(290, 87);
            this.creditCardComboBox.Size = new System.Drawing.Size(150, 21);
            this.creditCardComboBox.TabIndex = 1;
            amountLabel.AutoSize = true;
            amountLabel.Location = new System.Drawing.Point(12, 118);
            amountLabel.Text = "Amount:";
            this.amountTextBox.Location = new System.Drawing.Point(90, 115);
            this.amountTextBox.Size = new System.Drawing.Size(150, 22);
            this.amountTextBox.TabIndex = 2;
            this.amountTextBox.TextAlign = HorizontalAlignment.Right;
            referenceLabel.AutoSize = true;
            referenceLabel.Location = new System.Drawing.Point(250, 118);
            referenceLabel.Text = "Ref.:";
            this.referenceTextBox.Location = new System.Drawing.Point(290, 115);
            this.referenceTextBox.Size = new System.Drawing.Size(150, 22);
            this.referenceTextBox.TabIndex = 3;
            this.addButton.Location = new System.Drawing.Point(452, 114);
            this.addButton.TabIndex = 4;
            this.addButton.Text = "Add";
            this.addButton.Click += new EventHandler(this.addButton_Click);
            // 
            // paymentsListView
            // 
            this.paymentsListView.Columns.Add("Payment", 140);
            this.paymentsListView.Columns.Add("Card", 110);
            this.paymentsListView.Columns.Add("Reference", 140);
            this.paymentsListView.Columns.Add("Amount", 100, HorizontalAlignment.Right);
            this.paymentsListView.FullRowSelect = true;
            this.paymentsListView.Location = new System.Drawing.Point(12, 148);
            this.paymentsListView.MultiSelect = false;
            this.paymentsListView.Size = new System.Drawing.Size(515, 140);
            this.paymentsListView.TabIndex = 5;
            this.paymentsListView.View = View.Details;
            this.removeButton.Location = new System.Drawing.Point(12, 296);
            this.removeButton.TabIndex = 6;
            this.removeButton.Text = "Remove";
            this.removeButton.Click += new EventHandler(this.removeButton_Click);
            this.receiptCheckBox.AutoSize = true;
            this.receiptCheckBox.Location = new System.Drawing.Point(100, 300);
            this.receiptCheckBox.TabIndex = 7;
            this.receiptCheckBox.Text = "Print receipt of the charge";
            // 
            // okButton / cancelButton
            // 
            this.okButton.Location = new System.Drawing.Point(371, 330);
            this.okButton.TabIndex = 8;
            this.okButton.Text = "Checkout";
            this.okButton.Click += new EventHandler(this.okButton_Click);
            this.cancelButton.DialogResult = DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(452, 330);
            this.cancelButton.TabIndex = 9;
            this.cancelButton.Text = "Cancel";
            // 
            // CheckoutForm
            // 
            this.AcceptButton = this.addButton;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(540, 366);
            this.Controls.AddRange(new Control[] { this.documentLabel, this.totalLabel, this.dueLabel, paymentTypeLabel, this.paymentTypeComboBox,
                creditCardLabel, this.creditCardComboBox, amountLabel, this.amountTextBox, referenceLabel, this.referenceTextBox, this.addButton,
                this.paymentsListView, this.removeButton, this.receiptCheckBox, this.okButton, this.cancelButton });
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.Icon = Resources.currency_dollar.ToIcon(16, true);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "CheckoutForm";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = Resources.CheckoutButtonText;
            this.Load += new EventHandler(this.CheckoutForm_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
