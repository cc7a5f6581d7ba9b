/*
 * Shows one customer record in a form that fills its window with a CustomerUserControl and adapts
 * a shared ribbon to it. The constructor hands that control to the base form as its data item
 * control. On load, the ribbon's entity tab and group stand in for the customer, order and
 * service-item slots, and buttons are enabled or shown from the signed-in user's role. Most items
 * that need a saved record wait until Id is above zero. Ribbon clicks are forwarded to the user
 * control or to a payment dialog.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using MelriVio.Properties;
using XtremeCommandBars;
using MelriVio.Reporting;

namespace MelriVio
{
	public partial class CustomerForm : DataItemForm
	{
		public CustomerForm()
		{
			InitializeComponent();

			// InitializeComponent must run first, because it creates dataItemUserControl and the
			// field is null until then.
			this.DataItemControl = this.dataItemUserControl;

			this.Icon = Resources.Customer_16x16.ToIcon(16, true);
		}

		private void ribbonBar_AccountReceivablesPaymentButtonClick( object sender,
			EventArgs e )
		{
			// ShowDialog is modal, so this handler returns only after the payment form closes.
			var form = new PaymentForm { CustomerId = this.Id };

			form.ShowDialog();
		}

		private void ribbonBar_NewServiceItemButtonClick( object sender,
			EventArgs e )
		{
			dataItemUserControl.AddServiceItem();
		}

		private void ribbonBar_NewOrderButtonClick( object sender,
			EventArgs e )
		{
			dataItemUserControl.AddOrder();
		}

		private void ribbonBar_NewEstimateButtonClick( object sender,
			EventArgs e )
		{
			dataItemUserControl.AddEstimate();
		}

		private void CustomerForm_Load( object sender,
			EventArgs e )
		{
			// All three tab slots point at the same EntityTab object, and the next two lines point
			// both common groups at NewEntityGroup.
			ribbonBar.CustomersTab = ribbonBar.EntityTab;
			ribbonBar.OrdersTab = ribbonBar.EntityTab;
			ribbonBar.ServiceItemTab = ribbonBar.EntityTab;

			this.ribbonBar.CommonOrdersGroup = this.ribbonBar.NewEntityGroup;
			this.ribbonBar.CommonServiceGroup = this.ribbonBar.NewEntityGroup;

			this.ribbonBar.NewEstimateButton.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateEstimate;
			this.ribbonBar.NewOrderButton.Enabled = Core.AuthenticatedUser.Role.OrdersCanCreateOrder;
			this.ribbonBar.NewServiceItemButton.Enabled = Core.AuthenticatedUser.Role.ServiceItemsCanCreate;

			this.ribbonBar.NewEntityGroup.Visible = false;

			// Handlers are attached after the role-based Enabled flags are set, so a disabled
			// button keeps its handler but cannot be clicked.
			this.ribbonBar.NewEstimateButtonClick += ribbonBar_NewEstimateButtonClick;
			this.ribbonBar.NewOrderButtonClick += ribbonBar_NewOrderButtonClick;
			this.ribbonBar.NewServiceItemButtonClick += ribbonBar_NewServiceItemButtonClick;
			this.ribbonBar.AccountReceivablesPaymentButtonClick += ribbonBar_AccountReceivablesPaymentButtonClick;

			this.dataItemUserControl.DataChanged += dataItemUserControl_DataChanged;

			// An unsaved customer has Id 0, which hides the new-entity group and the delete button
			// until dataItemUserControl_DataChanged sees a positive Id.
			this.ribbonBar.NewEntityGroup.Visible = this.dataItemUserControl.Id > 0;
			this.ribbonBar.AccountReceivablesGroup.Visible = ( this.dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.CustomersCanAcceptPayment );

			// With Id 0 the payment button is left as it was, and its group is hidden by the line
			// above.
			if( this.dataItemUserControl.Id > 0 )
				this.ribbonBar.AccountReceivablesPaymentButton.Visible = Core.AuthenticatedUser.Role.CustomersCanAcceptPayment;

			this.ribbonBar.DeleteEntityButton.Visible = ( this.dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.CustomersCanDelete );

			this.ribbonBar.SaveQuickAccessButton.Enabled = Core.AuthenticatedUser.Role.CustomersCanEdit;
			this.ribbonBar.SaveAndCloseEntityButton.Enabled = Core.AuthenticatedUser.Role.CustomersCanEdit;

			this.dataItemUserControl.CloseRequested += dataItemUserControl_CloseRequested;

			// The report handler is subscribed only when the role allows the report, so the button
			// stays hidden and unwired otherwise.
			if( Core.AuthenticatedUser.Role.CustomersShowSalesHistory )
			{
				this.ribbonBar.CustomerAccountHistoryReportButton.Visible = true;
				this.ribbonBar.CustomerAccountHistoryReportButtonClick += ribbonBar_CustomerAccountHistoryReportButtonClick;
			}

			// Both the customer's SendStatement flag and the role must be true. The popup offers
			// only this customer, because its all-customers button is hidden.
			if( this.dataItemUserControl.Customer.SendStatement && Core.AuthenticatedUser.Role.CustomersShowStatementReport )
			{
				this.ribbonBar.CustomerAccountStatementsReportPopup.Visible = true;

				this.ribbonBar.SelectedCustomerAccountStatementsReportButton.Caption = Resources.ThisCustomerText;
				this.ribbonBar.AllCustomerAccountStatementsReportButton.Visible = false;

				this.ribbonBar.SelectedCustomerAccountStatementsReportButtonClick += ribbonBar_SelectedCustomerAccountStatementsReportButtonClick;
			}
		}

		private void ribbonBar_SelectedCustomerAccountStatementsReportButtonClick( object sender,
			EventArgs e )
		{
			try
			{
				// The finally block puts back the default cursor even if the report throws.
				this.Cursor = Cursors.WaitCursor;

				this.dataItemUserControl.ShowAccountStatementReport();
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void ribbonBar_CustomerAccountHistoryReportButtonClick( object sender,
			EventArgs e )
		{
			try
			{
				this.Cursor = Cursors.WaitCursor;

				this.dataItemUserControl.ShowAccountHistoryReport();
			}
			finally
			{
				this.Cursor = Cursors.Default;
			}
		}

		private void dataItemUserControl_DataChanged( object sender,
			EventArgs e )
		{
			// Repeats the Id rules from load so a customer saved in this form gains the new-entity
			// group, delete and payment buttons without reopening.
			this.ribbonBar.NewEntityGroup.Visible = this.dataItemUserControl.Id > 0;
			this.ribbonBar.DeleteEntityButton.Visible = ( this.dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.CustomersCanDelete );

			if( this.dataItemUserControl.Id > 0 )
				this.ribbonBar.AccountReceivablesPaymentButton.Visible = Core.AuthenticatedUser.Role.CustomersCanAcceptPayment;
		}

		private void dataItemUserControl_CloseRequested( object sender,
			EventArgs e )
		{
			this.Close();
		}
	}
}
