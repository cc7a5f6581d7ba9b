/*
 * Hosts an order editor control in a window and drives the shared ribbon for it. On Load the
 * ribbon's order and customer tabs are pointed at the generic entity tab, and handlers are
 * attached to ribbon button clicks and to the control's events. Whenever the control reports
 * changed data or a finished save, updateButtons recomputes which ribbon buttons are visible and
 * enabled from the document type, the status and the signed-in user's role, and updateDataItemName
 * keeps the title in step. Credit and duplicate first save the current document, then open the
 * result in a second OrderForm.
 */
using System;
using System.Windows.Forms;
using static MelriVio.Core;
using MelriVio.Data;
using System.ComponentModel;

namespace MelriVio
{
    public class OrderForm : DataItemForm
    {

        #region Windows Form Designer generated code
        private IContainer components;
        private OrderUserControl dataItemUserControl;
        public OrderForm()
        {
            InitializeComponent();
            // Handing the control to the base form matters because updateDataItemName later reads
            // it back through DataItemControl rather than through the field.
            DataItemControl = dataItemUserControl;
            Icon = Properties.Resources.Flag_blueHS.ToIcon(16, true);
        }

        /// <summary>
        /// Write-only and hidden from the designer and property grid; the value goes straight to
        /// the control, so it must be set on an existing form before the control needs it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
 Browsable(false)]
        public int? CustomerId
        {
            set { dataItemUserControl.CustomerId = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), 
 Browsable(false)]
        public int? ServiceItemId
        {
            set { dataItemUserControl.ServiceItemId = value; }
        }

        /// <summary>
        /// Both OrderHeader reads here and in updateButtons assume the control already has a header
        /// when Load runs. Control events raised before Load reach no handler here, so the buttons
        /// are first set by the direct updateButtons call below.
        /// </summary>
        private void OrderForm_Load(object sender, EventArgs e)
        {

            ribbonBar.OrdersTab = ribbonBar.EntityTab;

            ribbonBar.PrintPreviewOrdersPopup.Enabled = true;
            ribbonBar.PrintToPrinterOrdersPopup.Enabled = true;
            ribbonBar.ActionOrdersGroup = ribbonBar.ActionsEntityGroup;
            // Subscribed only here, so button state stays as Load left it until the control raises
            // DataChanged or AfterSaveChanges.
            dataItemUserControl.DataChanged += dataItemUserControl_DataChanged;
            dataItemUserControl.AfterSaveChanges += dataItemUserControl_AfterSaveChanges;

            ribbonBar.CustomersTab = ribbonBar.EntityTab;
            ribbonBar.FindCustomerButtonClick += ribbonBar_FindCustomerButtonClick;
            ribbonBar.FindCustomerButton.Caption = "Find Customer";
            ribbonBar.AddShortcut(ribbonBar.FindCustomerButton, "Ctrl+F");

            ribbonBar.EntityTab.Caption = dataItemUserControl.OrderHeader.DocumentTypeDescription;
            updateDataItemName();
            updateButtons();

            ribbonBar.CompleteOrderButtonClick += ribbonBar_CompleteOrderButtonClick;
            ribbonBar.CheckoutOrderButtonClick += ribbonBar_CheckoutOrderButtonClick;
            ribbonBar.CancelEstimateButtonClick += ribbonBar_CancelEstimateButtonClick;
            ribbonBar.ConvertEstimateButtonClick += ribbonBar_ConvertEstimateButtonClick;
            ribbonBar.VoidOrderButtonClick += ribbonBar_VoidOrderButtonClick;
            ribbonBar.DuplicateOrderButtonClick += ribbonBar_DuplicateOrderButtonClick;
            ribbonBar.CreditOrderButtonClick += ribbonBar_CreditOrderButtonClick;
            dataItemUserControl.CloseRequested += dataItemUserControl_CloseRequested;
            ribbonBar.PrintPreviewOrdersCustomerButtonClick += ribbonBar_PrintPreviewOrdersCustomerButtonClick;
            ribbonBar.PrintPreviewOrdersTechnicianButtonClick += ribbonBar_PrintPreviewOrdersTechnicianButtonClick;
            ribbonBar.PrintToPrinterOrdersCustomerButtonClick += ribbonBar_PrintToPrinterOrdersCustomerButtonClick;
            ribbonBar.PrintToPrinterOrdersTechnicianButtonClick += ribbonBar_PrintToPrinterOrdersTechnicianButtonClick;
        }

        /// <summary>
        /// An unsaved or failing save cancels the credit, so the new document is always built from
        /// stored data; the finally block restores the cursor on every exit, including both early
        /// returns.
        /// </summary>
        private void ribbonBar_CreditOrderButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                if (!dataItemUserControl.Save())
                    return;

                // The credit opens in its own form and does not replace the current document.
                var f = new OrderForm();

                f.Credit(dataItemUserControl.Id);
                // no credit is made when the user declines or the invoice was credited before
                if (f.Id == 0)
                {
                    f.Dispose();
                    return;
                }
                f.Show();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Same save-first rule as crediting, but the copy is always shown with no check that
        /// anything was created.
        /// </summary>
        private void ribbonBar_DuplicateOrderButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                if (!dataItemUserControl.Save())
                    return;

                var f = new OrderForm();

                f.Duplicate(dataItemUserControl.Id);
                f.Show();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Saving first means the void dialog is only offered for a stored order; cancelling the
        /// dialog leaves status and reason untouched.
        /// </summary>
        private void ribbonBar_VoidOrderButtonClick(object sender, EventArgs e)
        {
            if (!dataItemUserControl.Save())
                return;

            var f = new VoidReasonForm();
            if (f.ShowDialog(this) == DialogResult.Cancel)
            {
                return;
            }

            var order = dataItemUserControl.OrderHeader;
            // Status and reason are set on the live header object and then persisted by the second
            // Save.
            order.Status = OrderStatus.Void;
            order.VoidReason = f.Reason;
            dataItemUserControl.Save();

        }

        /// <summary>
        /// The four print handlers differ only in the action (print or preview) and the target
        /// (customer or technician) passed to the control.
        /// </summary>
        private void ribbonBar_PrintToPrinterOrdersTechnicianButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.PrintPreview(PrintPreviewAction.Print, PrintPreviewTarget.Technician);
        }

        private void ribbonBar_PrintToPrinterOrdersCustomerButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.PrintPreview(PrintPreviewAction.Print, PrintPreviewTarget.Customer);
        }

        private void ribbonBar_PrintPreviewOrdersTechnicianButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.PrintPreview(PrintPreviewAction.Preview, PrintPreviewTarget.Technician);
        }

        private void ribbonBar_PrintPreviewOrdersCustomerButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.PrintPreview(PrintPreviewAction.Preview, PrintPreviewTarget.Customer);
        }

        private void dataItemUserControl_AfterSaveChanges(object sender, EventArgs e)
        {
            updateButtons();
        }

        /// <summary>
        /// The form closes only when checkout reports success. Detaching the handler first stops a
        /// further click from running checkout again on this form while it saves and closes.
        /// </summary>
        private void ribbonBar_CheckoutOrderButtonClick(object sender, EventArgs e)
        {
            if (dataItemUserControl.CheckoutOrder())
            {
                ribbonBar.CheckoutOrderButtonClick -= ribbonBar_CheckoutOrderButtonClick;
                OnSaveChanges();
                Close();
            }
        }

        /// <summary>
        /// After completing, the button is disabled and detached only once the control says the
        /// order can no longer be completed, so an order that still allows completion keeps the
        /// button live.
        /// </summary>
        private void ribbonBar_CompleteOrderButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.CompleteOrder();
            if (!dataItemUserControl.CanCompleteOrder)
            {
                ribbonBar.CompleteOrderButton.Enabled = false;
                ribbonBar.CompleteOrderButtonClick -= ribbonBar_CompleteOrderButtonClick;
            }

        }

        public void Duplicate(int id)
        {
            dataItemUserControl.Duplicate(id);
        }

        public void Credit(int id)
        {
            dataItemUserControl.Credit(id);
        }

        private void dataItemUserControl_DataChanged(object sender, EventArgs e)
        {
            updateButtons();
            updateDataItemName();
        }

        /// <summary>
        /// Returns quietly when the control is not an OrderUserControl or has no header yet. The
        /// display text is refreshed only when the description really changes, e.g. from an
        /// estimate's to an order's.
        /// </summary>
        private void updateDataItemName()
        {
            var control = DataItemControl as OrderUserControl;
            if (control == null)
                return;

            var orderHeader = control.OrderHeader;

            if (orderHeader == null)
            {
                return;
            }

            if (DataItemName != orderHeader.DocumentTypeDescription)
            {
                DataItemName = orderHeader.DocumentTypeDescription;
                UpdateDisplayText();
            }
        }

        /// <summary>
        /// Visibility follows the document type and enabling follows status, control state and
        /// role. For an Estimate, cancel, convert and duplicate show, complete, void, checkout and
        /// credit hide, and save depends on OrdersCanEditEstimate. For an Invoice, checkout and
        /// credit show, and credit is enabled only if the role allows it and the status is not
        /// Credited.
        /// </summary>
        private void updateButtons()
        {
            var order = dataItemUserControl.OrderHeader;

            //New
            ribbonBar.FindCustomerButton.Enabled = !dataItemUserControl.ReadOnly;

            //Estimate
            ribbonBar.CancelEstimateButton.Visible = (order.DocumentType == OrderDocumentType.Estimate);
            ribbonBar.ConvertEstimateButton.Visible = (order.DocumentType == OrderDocumentType.Estimate);

            ribbonBar.CancelEstimateButton.Enabled = dataItemUserControl.CanCloseEstimate;
            ribbonBar.ConvertEstimateButton.Enabled = dataItemUserControl.CanCloseEstimate;

            //Sale
            ribbonBar.CompleteOrderButton.Visible = (order.DocumentType == OrderDocumentType.Order);
            ribbonBar.CompleteOrderButton.Enabled = dataItemUserControl.CanCompleteOrder;

            ribbonBar.VoidOrderButton.Visible = (order.DocumentType == OrderDocumentType.Order);
            // The non-short-circuit & gives the same result as && here; void needs an Open order
            // and the void permission.
            ribbonBar.VoidOrderButton.Enabled = ((order.Status == OrderStatus.Open) & AuthenticatedUser.Role.OrdersCanVoid);
            ribbonBar.VoidOrderButton.IconId = 9;

            //Order
            ribbonBar.DuplicateOrderButton.Visible = (order.DocumentType == OrderDocumentType.Estimate || order.DocumentType == OrderDocumentType.Order);
            // Duplicating is allowed if the role may create either an estimate or an order,
            // whatever type the copy will be.
            ribbonBar.DuplicateOrderButton.Enabled = (AuthenticatedUser.Role.OrdersCanCreateEstimate || AuthenticatedUser.Role.OrdersCanCreateOrder);

            ribbonBar.CheckoutOrderButton.Visible = (order.DocumentType == OrderDocumentType.Invoice || order.DocumentType == OrderDocumentType.Credit);
            ribbonBar.CheckoutOrderButton.Enabled = dataItemUserControl.CanCheckoutOrder;

            ribbonBar.CreditOrderButton.Visible = (order.DocumentType == OrderDocumentType.Invoice);
            ribbonBar.CreditOrderButton.IconId = 21;
            ribbonBar.CreditOrderButton.Enabled = (AuthenticatedUser.Role.OrdersCanCredit && (order.Status != OrderStatus.Credited));

            //Save
            ribbonBar.SaveQuickAccessButton.Enabled = (order.DocumentType == OrderDocumentType.Estimate ? AuthenticatedUser.Role.OrdersCanEditEstimate : AuthenticatedUser.Role.OrdersCanEditOrder);
            ribbonBar.SaveAndCloseEntityButton.Enabled = (order.DocumentType == OrderDocumentType.Estimate ? AuthenticatedUser.Role.OrdersCanEditEstimate : AuthenticatedUser.Role.OrdersCanEditOrder);

            //Print
            ribbonBar.PrintPreviewOrdersTechnicianButton.Visible = (order.DocumentType == OrderDocumentType.Order);
            ribbonBar.PrintToPrinterOrdersTechnicianButton.Visible = (order.DocumentType == OrderDocumentType.Order);
        }

        private void dataItemUserControl_CloseRequested(object sender, EventArgs e)
        {
            Close();
        }

        private void ribbonBar_CancelEstimateButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.CancelEstimate();
        }

        private void ribbonBar_ConvertEstimateButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.ConvertToOrder();
        }

        private void ribbonBar_FindCustomerButtonClick(object sender, EventArgs e)
        {
            dataItemUserControl.ClickFindCustomerButton();
        }

        /// <summary>
        /// The name is refreshed after the base add, because a new document may carry a different
        /// type description.
        /// </summary>
        public override void Add()
        {
            base.Add();
            updateDataItemName();
        }

        /// <summary>
        /// Unlike Add, starting an estimate goes straight to the control, and the name is refreshed
        /// afterwards so the title follows the new header.
        /// </summary>
        public void AddEstimate()
        {
            dataItemUserControl.AddEstimate();
            updateDataItemName();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Designer components are released only on an explicit dispose, not from a finalizer
            // path.
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The control fills the client area; setting its child index to 0 puts it at the front of
        /// the z-order, so it is docked last and fills the space other docked controls leave.
        /// </summary>
        private void InitializeComponent()
        {
            dataItemUserControl = new OrderUserControl();
            SuspendLayout();
            // 
            // dataItemUserControl
            // 
            dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            dataItemUserControl.Dock = DockStyle.Fill;
            dataItemUserControl.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0);
            dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            dataItemUserControl.Name = "dataItemUserControl";
            dataItemUserControl.Padding = new Padding(10);
            dataItemUserControl.Size = new System.Drawing.Size(990, 545);
            dataItemUserControl.TabIndex = 1;
            // 
            // OrderForm
            // 
            AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new System.Drawing.Size(990, 690);
            Controls.Add(dataItemUserControl);
            DataItemName = "Order";
            Location = new System.Drawing.Point(0, 0);
            Name = "OrderForm";
            ShowDelete = false;
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            Text = "OrderForm";
            WindowState = System.Windows.Forms.FormWindowState.Maximized;
            Load += OrderForm_Load;
            Controls.SetChildIndex(dataItemUserControl, 0);
            ResumeLayout(false);

        }

        #endregion

    }
}
