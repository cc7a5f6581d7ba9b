/*
 * Serves as a base form for the customer account dialogs. A derived dialog calls InitializeDialog
 * with its controls and OK handler, builds A/R transactions with NewTransaction and formats its
 * lists with InitializeGrid. Each dialog creates one data context on first use and disposes it
 * with the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// What the customer account (A/R) dialogs share: their data context, their layout above OK
    /// and Cancel buttons, their lists and the A/R transactions they add.
    /// </summary>
    public class AccountForm : Form
    {
        MelriVio.Data.DataContext dataContext;

        /// <summary>
        /// Created lazily on first read and then reused, so all work in one dialog goes through the
        /// same context; if it is never read, no context is created.
        /// </summary>
        protected MelriVio.Data.DataContext DataContext
        {
            get { return dataContext ?? (dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString)); }
        }

        /// <summary>A new A/R transaction of the current site, open for its whole amount.</summary>
        protected static TransactionArHeader NewTransaction(int customerId, DateTime date, int transactionTypeId, int paymentTypeId, decimal amount, string reference)
        {
            // CurrentBalance starts equal to Amount, so a transaction of 150 is created with 150
            // still open; the site id is read from the saved setting at call time.
            return new TransactionArHeader
            {
                SiteId = Settings.Default.CurrentSiteId,
                CustomerId = customerId,
                TransactionDate = date,
                TransactionTypeId = transactionTypeId,
                PaymentTypeId = paymentTypeId,
                Amount = amount,
                CurrentBalance = amount,
                Reference = reference
            };
        }

        protected static void InitializeGrid(DataGridView grid)
        {
            grid.AllowUserToAddRows = false;
            grid.AllowUserToDeleteRows = false;
            grid.BackgroundColor = SystemColors.Window;
            grid.Dock = DockStyle.Fill;
            grid.RowHeadersVisible = false;
        }

        /// <summary>
        /// Lays the dialog out with controls (the first one fills) above OK and Cancel buttons
        /// and returns the OK button.
        /// </summary>
        protected Button InitializeDialog(Size clientSize, EventHandler okClick, params Control[] controls)
        {
            var buttonPanel = new Panel();
            var okButton = new Button();
            var cancelButton = new Button();
            // 
            // okButton
            // 
            okButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            // Anchored right with a 6-pixel gap: OK spans 408 to 483 and Cancel spans 489 to 564,
            // so both stay at the right edge when the form is resized.
            okButton.Location = new Point(408, 8);
            okButton.Size = new Size(75, 25);
            okButton.Text = "OK";
            // OK has no DialogResult, so clicking it does not close the dialog; okClick decides
            // whether to set DialogResult or close.
            okButton.Click += okClick;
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
            // AccountForm
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.FromArgb(233, 237, 241);
            // Escape presses the Cancel button, which closes the dialog with DialogResult.Cancel.
            CancelButton = cancelButton;
            ClientSize = clientSize;
            foreach (var control in controls)
                Controls.Add(control);
            // Added after the passed controls so that docking lays it out first and reserves the
            // bottom 40 pixels before a Fill control takes what remains.
            Controls.Add(buttonPanel);
            Font = new Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            MinimizeBox = false;
            Padding = new Padding(10);
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            return okButton;
        }

        protected override void Dispose(bool disposing)
        {
            // The context exists only if DataContext was read, so it is disposed only in that
            // case.
            if (disposing && dataContext != null)
                dataContext.Dispose();
            base.Dispose(disposing);
        }
    }
}
