/*
 * Builds the controls of the Customers ribbon tab and the order-finding group on demand. Each
 * getter creates its control the first time it is read and caches it in a backing field, so later
 * reads return the same instance. Reading a button first reads its group, and each customer group
 * first reads CustomersTab, so one read can create a whole chain. The order of first reads
 * therefore decides the order in which tabs, groups and buttons are created, and each creation
 * takes an id from nextControlId. Each control has a public event and a virtual On...Click method
 * that raises it, passing the control as sender.
 */
using System;
using XtremeCommandBars;
using System.Windows.Forms;
using MelriVio.Properties;
using MelriVio.Data;
using Timer = System.Timers.Timer;
using System.Security.Principal;
using System.ServiceModel;
using System.ServiceModel.Description;
using System.ServiceModel.Channels;
using System.Linq.Expressions;
using log4net;

namespace MelriVio
{
	public partial class RibbonBarWrapper
	{
		/// <summary>
		/// A popup in FindOrdersGroup, built on first read together with its three child buttons.
		/// </summary>
		public CommandBarPopup SelectOrderButton
		{
			get
			{
				// The three child fields are assigned only inside this branch, so
				// SelectAllOrderButton, SelectNoneOrderButton and SelectInvertedOrderButton return
				// null until this getter has run once.
				if ( _selectOrderButton == null ) {
					_selectOrderButton = addButtonPopUp ( FindOrdersGroup, Resources.SelectButtonText );
					// The children are added to the popup's own command bar in the order all,
					// none, invert, which is the order they are listed in the menu; each call
					// takes its own nextControlId value.
					_selectAllOrderButton = _selectOrderButton.CommandBar.Controls.Add ( XTPControlType.xtpControlButton, nextControlId, Resources.SelectAllButtonText, null, null );
					_selectNoneOrderButton = _selectOrderButton.CommandBar.Controls.Add ( XTPControlType.xtpControlButton, nextControlId, Resources.SelectNoneButtonText, null, null );
					_selectInvertedOrderButton = _selectOrderButton.CommandBar.Controls.Add ( XTPControlType.xtpControlButton, nextControlId, Resources.SelectInvertButtonText, null, null );
					_selectOrderButton.IconId = ID_CURSOR_ICON;
				}
				return _selectOrderButton;
			}
			// Assigning here swaps only the cached popup; the three child fields still refer to
			// the buttons made for the previous popup.
			set
			{
				_selectOrderButton = value;
			}
		}

		public event EventHandler SelectOrderButtonClick;

		/// <summary>
		/// Passing SelectOrderButton as sender reads the property, so raising the event can itself
		/// build the popup. With no subscribers the event is null and the call does nothing.
		/// </summary>
		public virtual void OnSelectOrderButtonClick ( )
		{
			if ( SelectOrderButtonClick != null ) {
				SelectOrderButtonClick ( SelectOrderButton, new EventArgs ( ) );
			}
		}

		/// <summary>
		/// Unlike the other getters, this one never creates its control and only returns what
		/// SelectOrderButton stored.
		/// </summary>
		public CommandBarControl SelectAllOrderButton
		{
			get
			{
				return _selectAllOrderButton;
			}
		}

		public CommandBarControl SelectNoneOrderButton
		{
			get
			{
				return _selectNoneOrderButton;
			}
		}

		public CommandBarControl SelectInvertedOrderButton
		{
			get
			{
				return _selectInvertedOrderButton;
			}
		}

		public event EventHandler SelectAllOrderButtonClick;

		/// <summary>
		/// The sender comes from a getter that does not create anything, so it is null if
		/// SelectOrderButton has never been read.
		/// </summary>
		public virtual void OnSelectAllOrderButtonClick ( )
		{
			if ( SelectAllOrderButtonClick != null ) {
				SelectAllOrderButtonClick ( SelectAllOrderButton, new EventArgs ( ) );
			}
		}

		public event EventHandler SelectNoneOrderButtonClick;

		public virtual void OnSelectNoneOrderButtonClick ( )
		{
			if ( SelectNoneOrderButtonClick != null ) {
				SelectNoneOrderButtonClick ( SelectNoneOrderButton, new EventArgs ( ) );
			}
		}

		public event EventHandler SelectInvertedOrderButtonClick;

		public virtual void OnSelectInvertedOrderButtonClick ( )
		{
			if ( SelectInvertedOrderButtonClick != null ) {
				SelectInvertedOrderButtonClick ( SelectInvertedOrderButton, new EventArgs ( ) );
			}
		}
		
		public CommandBarButton ClearFindOrderButton
		{
			// Shares FindOrdersGroup with SelectOrderButton, so whichever of the two is read first
			// is created first in that group.
			get
			{
				// No Style is set, so this button keeps whatever look addButton gives it.
				if ( _clearFindOrderButton == null ) {
					_clearFindOrderButton = addButton ( FindOrdersGroup, Resources.ClearFindButtonText );
					_clearFindOrderButton.IconId = ID_CLEAR_ICON;
				}
				return _clearFindOrderButton;
			}
			set
			{
				_clearFindOrderButton = value;
			}
		}

		public event EventHandler ClearFindOrderButtonClick;

		public virtual void OnClearFindOrderButtonClick ( )
		{
			if ( ClearFindOrderButtonClick != null ) {
				ClearFindOrderButtonClick ( FindOrderButton, new EventArgs ( ) );
			}
		}

		public RibbonTab CustomersTab
		{
			// Every customer group getter reads this property, so the tab is inserted into
			// RibbonBar when the first of those groups is read, if not earlier.
			get
			{
				if ( _customersTab == null ) {
					// InsertTab receives the next control id and the caption from resources; the
					// tab is created once and cached.
					_customersTab = RibbonBar.InsertTab ( nextControlId, Resources.CustomersTabText );
				}
				return _customersTab;
			}
			set
			{
				_customersTab = value;
			}
		}

		public event EventHandler CustomersTabClick;

		public virtual void OnCustomersTabClick ( )
		{
			if ( CustomersTabClick != null ) {
				CustomersTabClick ( CustomersTab, new EventArgs ( ) );
			}
		}

		public RibbonGroup CommonCustomersGroup
		{
			get
			{
				// The group is added to CustomersTab, which forces the tab to exist before the
				// group does.
				if ( _commonCustomersGroup == null ) {
					_commonCustomersGroup = CustomersTab.Groups.AddGroup ( Resources.CommonGroupText, nextControlId );
					// ControlsGrouping is turned off only for this group; the accounts, display
					// and reports groups keep the default.
					_commonCustomersGroup.ControlsGrouping = false;
				}
				return _commonCustomersGroup;
			}
			set
			{
				_commonCustomersGroup = value;
			}
		}

		public CommandBarButton NewCustomerButton
		{
			get
			{
				// Reading this button first reads CommonCustomersGroup, which in turn may create
				// CustomersTab.
				if ( _newCustomerButton == null ) {
					_newCustomerButton = addButton ( CommonCustomersGroup, Resources.NewCustomerButtonText );
					_newCustomerButton.IconId = ID_NEW_CUSTOMER_ICON;
					// The large icon-with-caption style is set here and on the delete button, but
					// not on the open and refresh buttons in the same group, which keep
					// addButton's default.
					_newCustomerButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _newCustomerButton;
			}
			set
			{
				_newCustomerButton = value;
			}
		}

		public event EventHandler NewCustomerButtonClick;

		/// <summary>
		/// Passing NewCustomerButton as sender reads the property, so raising the event creates the
		/// button if it was never read.
		/// </summary>
		public virtual void OnNewCustomerButtonClick ( )
		{
			if ( NewCustomerButtonClick != null ) {
				NewCustomerButtonClick ( NewCustomerButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton OpenCustomerButton
		{
			get
			{
				if ( _openCustomerButton == null ) {
					// Uses the shared open caption and icon from resources rather than
					// customer-specific ones.
					_openCustomerButton = addButton ( CommonCustomersGroup, Resources.OpenButtonText );
					_openCustomerButton.IconId = ID_OPEN_ICON;
				}
				return _openCustomerButton;
			}
			set
			{
				_openCustomerButton = value;
			}
		}

		public event EventHandler OpenCustomerButtonClick;

		public virtual void OnOpenCustomerButtonClick ( )
		{
			if ( OpenCustomerButtonClick != null ) {
				OpenCustomerButtonClick ( OpenCustomerButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton DeleteCustomerButton
		{
			get
			{
				if ( _deleteCustomerButton == null ) {
					// Like the new-customer button, this one is made large with the icon above its
					// caption.
					_deleteCustomerButton = addButton ( CommonCustomersGroup, Resources.DeleteButtonText );
					_deleteCustomerButton.IconId = ID_DELETE_ICON;
					_deleteCustomerButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _deleteCustomerButton;
			}
			set
			{
				_deleteCustomerButton = value;
			}
		}

		public event EventHandler DeleteCustomerButtonClick;

		public virtual void OnDeleteCustomerButtonClick ( )
		{
			if ( DeleteCustomerButtonClick != null ) {
				DeleteCustomerButtonClick ( DeleteCustomerButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton RefreshCustomersButton
		{
			get
			{
				if ( _refreshCustomersButton == null ) {
					// No Style is set, so this button keeps the default look of addButton.
					_refreshCustomersButton = addButton ( CommonCustomersGroup, Resources.RefreshButtonText );
					_refreshCustomersButton.IconId = ID_REFRESH_ICON;
				}
				return _refreshCustomersButton;
			}
			set
			{
				_refreshCustomersButton = value;
			}
		}

		public event EventHandler RefreshCustomersButtonClick;

		public virtual void OnRefreshCustomersButtonClick ( )
		{
			if ( RefreshCustomersButtonClick != null ) {
				RefreshCustomersButtonClick ( RefreshCustomersButton, new EventArgs ( ) );
			}
		}

		public RibbonGroup AccountReceivablesGroup
		{
			get
			{
				// Creating this group forces CustomersTab to exist and takes the next control id.
				if ( _accountReceivablesGroup == null ) {
					_accountReceivablesGroup = CustomersTab.Groups.AddGroup ( Resources.AccountReceivablesGroupText, nextControlId );
				}
				return _accountReceivablesGroup;
			}
			set
			{
				_accountReceivablesGroup = value;
			}
		}

		public CommandBarButton AccountReceivablesPaymentButton
		{
			get
			{
				// Both buttons in this group are created in AccountReceivablesGroup with the large
				// icon-and-caption style.
				if ( _accountReceivablesPaymentButton == null ) {
					_accountReceivablesPaymentButton = addButton ( AccountReceivablesGroup, Resources.PaymentButtonText );
					_accountReceivablesPaymentButton.IconId = ID_PAYMENT_ICON;
					_accountReceivablesPaymentButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _accountReceivablesPaymentButton;
			}
			set
			{
				_accountReceivablesPaymentButton = value;
			}
		}

		public event EventHandler AccountReceivablesPaymentButtonClick;

		/// <summary>
		/// With no subscribers this call does nothing, since the event field is null.
		/// </summary>
		public virtual void OnAccountReceivablesPaymentButtonClick ( )
		{
			if ( AccountReceivablesPaymentButtonClick != null ) {
				AccountReceivablesPaymentButtonClick ( AccountReceivablesPaymentButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton AccountReceivablesInterestButton
		{
			get
			{
				if ( _accountReceivablesInterestButton == null ) {
					// The interest button follows the payment button in the group only if it is
					// first read after it.
					_accountReceivablesInterestButton = addButton ( AccountReceivablesGroup, Resources.InterestButtonText );
					_accountReceivablesInterestButton.IconId = ID_INTEREST_ICON;
					_accountReceivablesInterestButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _accountReceivablesInterestButton;
			}
			set
			{
				_accountReceivablesInterestButton = value;
			}
		}

		public event EventHandler AccountReceivablesInterestButtonClick;

		public virtual void OnAccountReceivablesInterestButtonClick ( )
		{
			if ( AccountReceivablesInterestButtonClick != null ) {
				AccountReceivablesInterestButtonClick ( AccountReceivablesInterestButton, new EventArgs ( ) );
			}
		}

		public RibbonGroup DisplayCustomersGroup
		{
			get
			{
				// The three filter buttons below are all added to this group.
				if ( _displayCustomersGroup == null ) {
					_displayCustomersGroup = CustomersTab.Groups.AddGroup ( Resources.DisplayGroupText, nextControlId );
				}
				return _displayCustomersGroup;
			}
			set
			{
				_displayCustomersGroup = value;
			}
		}

		/// <summary>
		/// All three display filter buttons share ID_FILTER_SMALL_ICON. They can be told apart only by caption.
		/// </summary>
		public CommandBarButton DisplayCustomersShowAllButton
		{
			get
			{
				// The all filter button uses the AllButtonText caption and sets no Style, so it
				// keeps addButton's default.
				if ( _displayCustomersShowAllButton == null ) {
					_displayCustomersShowAllButton = addButton ( DisplayCustomersGroup, Resources.AllButtonText );
					_displayCustomersShowAllButton.IconId = ID_FILTER_SMALL_ICON;
				}
				return _displayCustomersShowAllButton;
			}
			set
			{
				_displayCustomersShowAllButton = value;
			}
		}

		public event EventHandler DisplayCustomersShowAllButtonClick;

		/// <summary>
		/// The sender is the show-all button, read through its property, so raising the event
		/// creates it if needed.
		/// </summary>
		public virtual void OnDisplayCustomersShowAllButtonClick ( )
		{
			if ( DisplayCustomersShowAllButtonClick != null ) {
				DisplayCustomersShowAllButtonClick ( DisplayCustomersShowAllButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton DisplayCustomersShowActiveButton
		{
			get
			{
				if ( _displayCustomersShowActiveButton == null ) {
					// Same icon and default style as the other two filter buttons; only the
					// ActiveButtonText caption differs.
					_displayCustomersShowActiveButton = addButton ( DisplayCustomersGroup, Resources.ActiveButtonText );
					_displayCustomersShowActiveButton.IconId = ID_FILTER_SMALL_ICON;
				}
				return _displayCustomersShowActiveButton;
			}
			set
			{
				_displayCustomersShowActiveButton = value;
			}
		}

		public event EventHandler DisplayCustomersShowActiveButtonClick;

		public virtual void OnDisplayCustomersShowActiveButtonClick ( )
		{
			if ( DisplayCustomersShowActiveButtonClick != null ) {
				DisplayCustomersShowActiveButtonClick ( DisplayCustomersShowActiveButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton DisplayCustomersShowInactiveButton
		{
			get
			{
				if ( _displayCustomersShowInactiveButton == null ) {
					// Takes the InactiveButtonText caption; the icon and style match the other
					// filter buttons.
					_displayCustomersShowInactiveButton = addButton ( DisplayCustomersGroup, Resources.InactiveButtonText );
					_displayCustomersShowInactiveButton.IconId = ID_FILTER_SMALL_ICON;
				}
				return _displayCustomersShowInactiveButton;
			}
			set
			{
				_displayCustomersShowInactiveButton = value;
			}
		}

		public event EventHandler DisplayCustomersShowInactiveButtonClick;

		public virtual void OnDisplayCustomersShowInactiveButtonClick ( )
		{
			if ( DisplayCustomersShowInactiveButtonClick != null ) {
				DisplayCustomersShowInactiveButtonClick ( DisplayCustomersShowInactiveButton, new EventArgs ( ) );
			}
		}

		public RibbonGroup CustomerReportsGroup
		{
			get
			{
				// Creating this group forces CustomersTab to exist; the four report buttons below
				// are added to it.
				if ( _customerReportsGroup == null ) {
					_customerReportsGroup = CustomersTab.Groups.AddGroup ( Resources.ReportsGroupText, nextControlId );
				}
				return _customerReportsGroup;
			}
			set
			{
				_customerReportsGroup = value;
			}
		}

		/// <summary>
		/// The report buttons share ID_REPORT_ICON and carry a tooltip taken from a resource description,
		/// which the other customer buttons do not set.
		/// </summary>
		public CommandBarButton CustomerListReportButton
		{
			get
			{
				// The button is created in CustomerReportsGroup and made large with the caption
				// below its icon.
				if ( _customerListReportButton == null ) {
					_customerListReportButton = addButton ( CustomerReportsGroup, Resources.CustomerListButtonText );
					_customerListReportButton.IconId = ID_REPORT_ICON;
					_customerListReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
					// The tooltip comes from its own description resource, separate from the
					// caption resource used at creation.
					_customerListReportButton.TooltipText = Resources.CustomerListReportDescription;
				}
				return _customerListReportButton;
			}
			set
			{
				_customerListReportButton = value;
			}
		}

		public event EventHandler CustomerListReportButtonClick;

		public virtual void OnCustomerListReportButtonClick ( )
		{
			if ( CustomerListReportButtonClick != null ) {
				CustomerListReportButtonClick ( CustomerListReportButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton CustomerStatementReportButton
		{
			get
			{
				if ( _customerStatementReportButton == null ) {
					// Caption and tooltip each come from a statements resource; the icon is the
					// shared report icon.
					_customerStatementReportButton = addButton ( CustomerReportsGroup, Resources.CustomerStatementsButtonText );
					_customerStatementReportButton.IconId = ID_REPORT_ICON;
					_customerStatementReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
					_customerStatementReportButton.TooltipText = Resources.CustomerStatementsReportDescription;
				}
				return _customerStatementReportButton;
			}
			set
			{
				_customerStatementReportButton = value;
			}
		}

		public event EventHandler CustomerStatementReportButtonClick;

		public virtual void OnCustomerStatementReportButtonClick ( )
		{
			// With no subscribers this call does nothing; otherwise the statement button is passed
			// as sender.
			if ( CustomerStatementReportButtonClick != null ) {
				CustomerStatementReportButtonClick ( CustomerStatementReportButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton CustomerChargesReportButton
		{
			get
			{
				if ( _customerChargesReportButton == null ) {
					// Caption and tooltip each come from a charges resource; the icon and style
					// match the other reports.
					_customerChargesReportButton = addButton ( CustomerReportsGroup, Resources.CustomerChargesButtonText );
					_customerChargesReportButton.IconId = ID_REPORT_ICON;
					_customerChargesReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
					_customerChargesReportButton.TooltipText = Resources.CustomerChargesReportDescription;
				}
				return _customerChargesReportButton;
			}
			set
			{
				_customerChargesReportButton = value;
			}
		}

		public event EventHandler CustomerChargesReportButtonClick;

		public virtual void OnCustomerChargesReportButtonClick ( )
		{
			// Passing CustomerChargesReportButton as sender reads the property, so raising the
			// event creates the button if it was never read.
			if ( CustomerChargesReportButtonClick != null ) {
				CustomerChargesReportButtonClick ( CustomerChargesReportButton, new EventArgs ( ) );
			}
		}

		public CommandBarButton CustomerAccountHistoryReportButton
		{
			get
			{
				if ( _customerAccountHistoryReportButton == null ) {
					// Caption and tooltip each come from an account history resource; the icon and
					// style match the other report buttons.
					_customerAccountHistoryReportButton = addButton ( CustomerReportsGroup, Resources.CustomerAccountHistoryButtonText );
					_customerAccountHistoryReportButton.IconId = ID_REPORT_ICON;
					_customerAccountHistoryReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
					_customerAccountHistoryReportButton.TooltipText = Resources.CustomerAccountHistoryReportDescription;
				}
				return _customerAccountHistoryReportButton;
			}
			set
			{
				// Assigning here swaps only the cached reference, so the next read returns this
				// value and does not create a new button.
				_customerAccountHistoryReportButton = value;
			}
		}
	}
}
