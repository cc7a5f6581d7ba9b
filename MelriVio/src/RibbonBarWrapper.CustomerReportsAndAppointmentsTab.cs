/*
 * Builds parts of a ribbon on demand and raises a click event for each control. It covers customer
 * report buttons in the customer reports group, a find group on the customers tab, an appointments
 * tab with its group and buttons, and a suppliers tab. Most control properties create their
 * control on first read and cache it in a backing field. Reading a button first reads its group,
 * and the group reads its tab, so first use builds the chain from the top down. Drop-down entries
 * are created only inside their popup's getter, and each On...Click method raises its event with
 * the control as sender, which can itself build that control.
 */
using System;
using System.Windows.Forms;

using MelriVio.Data;
using MelriVio.Reporting;

using log4net;

using XtremeCommandBars;

namespace MelriVio
{
    /// <summary>
    /// This class encapsulates a Ribbon bar.
    /// </summary>
    public partial class RibbonBarWrapper
    {
        /// <summary>
        /// Raised by OnCustomerAccountHistoryReportButtonClick with
        /// CustomerAccountHistoryReportButton as sender and a new, empty EventArgs.
        /// </summary>
        public event EventHandler CustomerAccountHistoryReportButtonClick;

        /// <summary>
        /// Copies the event's delegate into a local before the null check, so a handler removed
        /// between the check and the call cannot leave a null to invoke. With no subscribers the
        /// method does nothing, and handlers run synchronously on the calling thread. Each raiser
        /// method below follows this same pattern.
        /// </summary>
        public virtual void OnCustomerAccountHistoryReportButtonClick()
        {
            EventHandler customerAccountHistoryReportButtonClickDelegate = CustomerAccountHistoryReportButtonClick;
            if (null != customerAccountHistoryReportButtonClickDelegate)
            {
                customerAccountHistoryReportButtonClickDelegate(CustomerAccountHistoryReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Stays null until CustomerAgedListReportButton is first read; the getter fills it once,
        /// and later reads return that same cached instance.
        /// </summary>
        private CommandBarButton _customerAgedListReportButton = null;

        public CommandBarButton CustomerAgedListReportButton
        {
            get
            {
                if (null == _customerAgedListReportButton)
                {
                    // Reading CustomerReportsGroup here also creates that group if it does not
                    // exist yet, so the first read of any report button builds its group as well.
                    _customerAgedListReportButton = addButton(this.CustomerReportsGroup,
                        Properties.Resources.CustomerAgedListButtonText);
                    _customerAgedListReportButton.IconId = ID_REPORT_ICON;

                    // Shows the icon with the caption beneath it, as the other report buttons do;
                    // buttons in the find group keep whatever style addButton gives them.
                    _customerAgedListReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _customerAgedListReportButton.TooltipText = Properties.Resources.CustomerAgedListReportDescription;
                }
                return _customerAgedListReportButton;
            }
            // Assigning only replaces the cached reference and does not remove the earlier button
            // from the ribbon; assigning null makes the next read build and add a new button.
            set
            {
                _customerAgedListReportButton = value;
            }
        }
        public event EventHandler CustomerAgedListReportButtonClick;

        /// <summary>
        /// The sender comes from the CustomerAgedListReportButton getter, so raising this event
        /// before the button exists creates and adds the button as a side effect.
        /// </summary>
        public virtual void OnCustomerAgedListReportButtonClick()
        {
            EventHandler customerAgedListReportButtonClickDelegate = CustomerAgedListReportButtonClick;
            if (null != customerAgedListReportButtonClickDelegate)
            {
                customerAgedListReportButtonClickDelegate(CustomerAgedListReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Cached drop-down for account statements; its two entries are created in the same step as
        /// the popup itself.
        /// </summary>
        private CommandBarPopup _customerAccountStatementsReportPopup = null;

        public CommandBarPopup CustomerAccountStatementsReportPopup
        {
            get
            {
                if (null == _customerAccountStatementsReportPopup)
                {
                    // addButtonPopUp returns a popup whose CommandBar holds the drop-down entries
                    // added further down in this getter.
                    _customerAccountStatementsReportPopup = addButtonPopUp(this.CustomerReportsGroup,
                        Properties.Resources.CustomerAccountStatementsButtonText);
                    _customerAccountStatementsReportPopup.IconId = ID_REPORT_ICON;

                    _customerAccountStatementsReportPopup.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _customerAccountStatementsReportPopup.TooltipText = Properties.Resources.CustomerAccountStatementsReportDescription;

                    // Both entries go into the popup's own command bar, not the ribbon group: all
                    // customers first, then selected customers. Controls.Add returns the general
                    // control type, so the result is cast to CommandBarButton; the cast throws
                    // InvalidCastException if another control type comes back.
                    _allCustomerAccountStatementsReportButton = (CommandBarButton)this._customerAccountStatementsReportPopup.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId,
                        Properties.Resources.AllCustomersText, null, null);
                    _selectedCustomerAccountStatementsReportButton = (CommandBarButton)this._customerAccountStatementsReportPopup.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId,
                        Properties.Resources.SelectedCustomersText, null, null);
                }
                return _customerAccountStatementsReportPopup;
            }
            // Setting the popup does not touch _allCustomerAccountStatementsReportButton or
            // _selectedCustomerAccountStatementsReportButton. Those keep the entries of the popup
            // built earlier, or stay null if no popup was built.
            set
            {
                _customerAccountStatementsReportPopup = value;
            }
        }

        /// <summary>
        /// Filled only by the CustomerAccountStatementsReportPopup getter.
        /// </summary>
        private CommandBarButton _allCustomerAccountStatementsReportButton = null;

        /// <summary>
        /// Has no lazy creation of its own, so it returns null until
        /// CustomerAccountStatementsReportPopup has been read once.
        /// </summary>
        public CommandBarButton AllCustomerAccountStatementsReportButton
        {
            get
            {
                return _allCustomerAccountStatementsReportButton;
            }
        }

        /// <summary>
        /// Filled only by the CustomerAccountStatementsReportPopup getter, right after the
        /// all-customers entry.
        /// </summary>
        private CommandBarButton _selectedCustomerAccountStatementsReportButton = null;

        /// <summary>
        /// Returns null until CustomerAccountStatementsReportPopup has been read, for the same
        /// reason as AllCustomerAccountStatementsReportButton.
        /// </summary>
        public CommandBarButton SelectedCustomerAccountStatementsReportButton
        {
            get
            {
                return _selectedCustomerAccountStatementsReportButton;
            }
        }

        public event EventHandler AllCustomerAccountStatementsReportButtonClick;

        /// <summary>
        /// Unlike the button raisers above, reading the sender here does not build anything, so
        /// handlers receive a null sender if the popup was never read.
        /// </summary>
        public virtual void OnAllCustomerAccountStatementsReportButtonClick()
        {
            EventHandler allCustomerAccountStatementsReportButtonClickDelegate = AllCustomerAccountStatementsReportButtonClick;
            if (null != allCustomerAccountStatementsReportButtonClickDelegate)
            {
                allCustomerAccountStatementsReportButtonClickDelegate(AllCustomerAccountStatementsReportButton, new EventArgs());
            }
        }

        public event EventHandler SelectedCustomerAccountStatementsReportButtonClick;

        /// <summary>
        /// Handlers receive a null sender if CustomerAccountStatementsReportPopup was never read,
        /// because the entry is only created by that getter.
        /// </summary>
        public virtual void OnSelectedCustomerAccountStatementsReportButtonClick()
        {
            EventHandler selectedCustomerAccountStatementsReportButtonClickDelegate = SelectedCustomerAccountStatementsReportButtonClick;
            if (null != selectedCustomerAccountStatementsReportButtonClickDelegate)
            {
                selectedCustomerAccountStatementsReportButtonClickDelegate(SelectedCustomerAccountStatementsReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Stays null until CustomerCreditReportButton is first read.
        /// </summary>
        private CommandBarButton _customerCreditReportButton = null;

        public CommandBarButton CustomerCreditReportButton
        {
            get
            {
                if (null == _customerCreditReportButton)
                {
                    // Added to the same customer reports group as the other report buttons, with
                    // the shared report icon and the icon-above-caption style.
                    _customerCreditReportButton = addButton(this.CustomerReportsGroup,
                        Properties.Resources.CustomerCreditButtonText);
                    _customerCreditReportButton.IconId = ID_REPORT_ICON;

                    _customerCreditReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _customerCreditReportButton.TooltipText = Properties.Resources.CustomerCreditReportDescription;
                }
                return _customerCreditReportButton;
            }
            set
            {
                // Replacing or clearing the field leaves any button already added to the ribbon in
                // place; null makes the next read add another one.
                _customerCreditReportButton = value;
            }
        }

        public event EventHandler CustomerCreditReportButtonClick;

        /// <summary>
        /// Reading CustomerCreditReportButton for the sender creates the button if it does not
        /// exist yet.
        /// </summary>
        public virtual void OnCustomerCreditReportButtonClick()
        {
            EventHandler customerCreditReportButtonClickDelegate = CustomerCreditReportButtonClick;
            if (null != customerCreditReportButtonClickDelegate)
            {
                customerCreditReportButtonClickDelegate(CustomerCreditReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Stays null until CustomerOutstandingChargeListButton is first read.
        /// </summary>
        private CommandBarButton _customerOutstandingChargeListButton = null;

        public CommandBarButton CustomerOutstandingChargeListButton
        {
            get
            {
                if (null == _customerOutstandingChargeListButton)
                {
                    // Takes its caption and tooltip from resource entries and uses the same report
                    // icon and style as the other customer report buttons.
                    _customerOutstandingChargeListButton = addButton(this.CustomerReportsGroup,
                        Properties.Resources.CustomerOutstandingChargeListButton);
                    _customerOutstandingChargeListButton.IconId = ID_REPORT_ICON;

                    _customerOutstandingChargeListButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _customerOutstandingChargeListButton.TooltipText = Properties.Resources.CustomerOutstandingChargeListDescription;
                }
                return _customerOutstandingChargeListButton;
            }
            set
            {
                _customerOutstandingChargeListButton = value;
            }
        }

        public event EventHandler CustomerOutstandingChargeListButtonClick;

        /// <summary>
        /// Reading CustomerOutstandingChargeListButton for the sender creates the button if needed.
        /// </summary>
        public virtual void OnCustomerOutstandingChargeListButtonClick()
        {
            EventHandler customerOutstandingChargeListButtonClickDelegate = CustomerOutstandingChargeListButtonClick;
            if (null != customerOutstandingChargeListButtonClickDelegate)
            {
                customerOutstandingChargeListButtonClickDelegate(CustomerOutstandingChargeListButton, new EventArgs());
            }
        }

        #region Find Customers Tab

        /// <summary>
        /// Stays null until FindCustomersGroup is first read.
        /// </summary>
        private RibbonGroup _findCustomersGroup = null;

        public RibbonGroup FindCustomersGroup
        {
            get
            {
                if (null == _findCustomersGroup)
                {
                    // Adds a new group to CustomersTab with the find caption. The buttons and
                    // popup below all read this property, so the group exists before any of them
                    // is added.
                    _findCustomersGroup = this.CustomersTab.Groups.AddGroup(
                        Properties.Resources.FindGroupText, nextControlId);

                }
                return _findCustomersGroup;
            }
            set
            {
                _findCustomersGroup = value;
            }
        }

        private CommandBarButton _findCustomerButton = null;

        public CommandBarButton FindCustomerButton
        {
            get
            {
                // Created with no Style assignment, unlike the report buttons, so it keeps the
                // style that addButton gives it.
                if (null == _findCustomerButton)
                {
                    _findCustomerButton = addButton(this.FindCustomersGroup,
                        Properties.Resources.FindButtonText);
                    _findCustomerButton.IconId = ID_FIND_ICON;
                }
                return _findCustomerButton;
            }
            set
            {
                _findCustomerButton = value;
            }
        }
        public event System.EventHandler FindCustomerButtonClick;

        /// <summary>
        /// Reading FindCustomerButton for the sender adds the button to the find group if it is not
        /// there yet.
        /// </summary>
        public virtual void OnFindCustomerButtonClick()
        {
            System.EventHandler findCustomerButtonClickDelegate = FindCustomerButtonClick;
            if (null != findCustomerButtonClickDelegate)
            {
                findCustomerButtonClickDelegate(FindCustomerButton, new System.EventArgs());
            }
        }

        private CommandBarButton _goToCustomerButton = null;

        public CommandBarButton GoToCustomerButton
        {
            get
            {
                // Added to the find group with the small go-to icon and no explicit style.
                if (null == _goToCustomerButton)
                {
                    _goToCustomerButton = addButton(this.FindCustomersGroup,
                        Properties.Resources.GoToButtonText);
                    _goToCustomerButton.IconId = ID_GOTO_SMALL_ICON;
                }
                return _goToCustomerButton;
            }
            set
            {
                _goToCustomerButton = value;
            }
        }
        public event System.EventHandler GoToCustomerButtonClick;

        /// <summary>
        /// Reading GoToCustomerButton for the sender creates the button if needed.
        /// </summary>
        public virtual void OnGoToCustomerButtonClick()
        {
            System.EventHandler goToCustomerButtonClickDelegate = GoToCustomerButtonClick;
            if (null != goToCustomerButtonClickDelegate)
            {
                goToCustomerButtonClickDelegate(GoToCustomerButton, new System.EventArgs());
            }
        }

        /// <summary>
        /// Cached select drop-down; its three entries are created together with it in the getter.
        /// </summary>
        private CommandBarPopup _selectCustomerButton = null;

        public CommandBarPopup SelectCustomerButton
        {
            get
            {
                if (null == _selectCustomerButton)
                {
                    _selectCustomerButton = addButtonPopUp(this.FindCustomersGroup,
                        Properties.Resources.SelectButtonText);

                    // The three entries are stored as plain CommandBarControl without a cast, in
                    // the order select all, select none, invert. Their properties stay null until
                    // this getter runs.
                    _selectAllCustomerButton = this._selectCustomerButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId,
                        Properties.Resources.SelectAllButtonText, null, null);
                    _selectNoneCustomerButton = this._selectCustomerButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId,
                        Properties.Resources.SelectNoneButtonText, null, null);
                    _selectInvertedCustomerButton = this._selectCustomerButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId,
                        Properties.Resources.SelectInvertButtonText, null, null);
                    // The icon is set on the popup only after its entries exist; the entries
                    // themselves get no icon.
                    _selectCustomerButton.IconId = ID_CURSOR_ICON;
                }
                return _selectCustomerButton;
            }
            set
            {
                // Setting the popup leaves the three entry fields unchanged, so they keep the
                // entries of any popup built earlier.
                _selectCustomerButton = value;
            }
        }
        public event System.EventHandler SelectCustomerButtonClick;

        /// <summary>
        /// Reading SelectCustomerButton for the sender builds the popup together with all three of
        /// its entries if it does not exist yet.
        /// </summary>
        public virtual void OnSelectCustomerButtonClick()
        {
            System.EventHandler goToCustomerButtonClickDelegate = SelectCustomerButtonClick;
            if (null != goToCustomerButtonClickDelegate)
            {
                goToCustomerButtonClickDelegate(SelectCustomerButton, new System.EventArgs());
            }
        }

        /// <summary>
        /// Filled only by the SelectCustomerButton getter; there is no lazy creation behind this
        /// property.
        /// </summary>
        private CommandBarControl _selectAllCustomerButton = null;

        public CommandBarControl SelectAllCustomerButton
        {
            get
            {
                return _selectAllCustomerButton;
            }
        }

        /// <summary>
        /// Filled only by the SelectCustomerButton getter, after the select-all entry.
        /// </summary>
        private CommandBarControl _selectNoneCustomerButton = null;

        public CommandBarControl SelectNoneCustomerButton
        {
            get
            {
                return _selectNoneCustomerButton;
            }
        }

        /// <summary>
        /// Filled only by the SelectCustomerButton getter, as the last of the three entries.
        /// </summary>
        private CommandBarControl _selectInvertedCustomerButton = null;

        public CommandBarControl SelectInvertedCustomerButton
        {
            get
            {
                return _selectInvertedCustomerButton;
            }
        }

        public event System.EventHandler SelectAllCustomerButtonClick;

        /// <summary>
        /// Select all
        /// </summary>
        public virtual void OnSelectAllCustomerButtonClick()
        {
            // Handlers receive a null sender if SelectCustomerButton has never been read.
            System.EventHandler selectAllButtonClickDelegate = SelectAllCustomerButtonClick;
            if (null != selectAllButtonClickDelegate)
            {
                selectAllButtonClickDelegate(SelectAllCustomerButton, new System.EventArgs());
            }
        }

        public event System.EventHandler SelectNoneCustomerButtonClick;

        /// <summary>
        /// Select none
        /// </summary>
        public virtual void OnSelectNoneCustomerButtonClick()
        {
            // Handlers receive a null sender if SelectCustomerButton has never been read.
            System.EventHandler selectNoneButtonClickDelegate = SelectNoneCustomerButtonClick;
            if (null != selectNoneButtonClickDelegate)
            {
                selectNoneButtonClickDelegate(SelectNoneCustomerButton, new System.EventArgs());
            }
        }

        public event System.EventHandler SelectInvertedCustomerButtonClick;

        /// <summary>
        /// Invert selected entries
        /// </summary>
        public virtual void OnSelectInvertedCustomerButtonClick()
        {
            // Handlers receive a null sender if SelectCustomerButton has never been read.
            System.EventHandler selectInvertedButtonClickDelegate = SelectInvertedCustomerButtonClick;
            if (null != selectInvertedButtonClickDelegate)
            {
                selectInvertedButtonClickDelegate(SelectInvertedCustomerButton, new System.EventArgs());
            }
        }

        /// <summary>
        /// Stays null until ClearFindCustomerButton is first read.
        /// </summary>
        private CommandBarButton _clearFindCustomerButton = null;

        public CommandBarButton ClearFindCustomerButton
        {
            get
            {
                if (null == _clearFindCustomerButton)
                {
                    // Added to the find group with the clear icon and no explicit style.
                    _clearFindCustomerButton = addButton(this.FindCustomersGroup,
                        Properties.Resources.ClearFindButtonText);
                    _clearFindCustomerButton.IconId = ID_CLEAR_ICON;
                }
                return _clearFindCustomerButton;
            }
            set
            {
                _clearFindCustomerButton = value;
            }
        }
        /// <summary>
        /// Raised synchronously by OnClearFindCustomerButtonClick with a new, empty EventArgs.
        /// </summary>
        public event System.EventHandler ClearFindCustomerButtonClick;

        public virtual void OnClearFindCustomerButtonClick()
        {
            System.EventHandler clearFindCustomerButtonClickDelegate = ClearFindCustomerButtonClick;
            if (null != clearFindCustomerButtonClickDelegate)
            {
                clearFindCustomerButtonClickDelegate(FindCustomerButton, new System.EventArgs());
            }
        }
        #endregion

        #region Appointments Tab
        /// <summary>
        /// Stays null until AppointmentsTab is first read.
        /// </summary>
        private RibbonTab _appointmentsTab = null;

        public RibbonTab AppointmentsTab
        {
            get
            {
                if (null == _appointmentsTab)
                {
                    // Inserts a new tab into RibbonBar, passing nextControlId as the first
                    // argument of InsertTab together with the appointments caption. Each
                    // appointment control below reaches this tab through
                    // AppointmentsCustomersGroup.
                    _appointmentsTab = RibbonBar.InsertTab(nextControlId,
                        Properties.Resources.AppointmentsTabText);
                }
                return _appointmentsTab;
            }
            set
            {
                _appointmentsTab = value;
            }
        }
        public event EventHandler AppointmentsTabClick;

        /// <summary>
        /// Reading AppointmentsTab for the sender inserts the tab if it is not in the ribbon yet.
        /// </summary>
        public virtual void OnAppointmentsTabClick()
        {
            EventHandler appointmentsTabClickDelegate = AppointmentsTabClick;
            if (null != appointmentsTabClickDelegate)
            {
                appointmentsTabClickDelegate(AppointmentsTab, new EventArgs());
            }
        }

        /// <summary>
        /// Stays null until AppointmentsCustomersGroup is first read.
        /// </summary>
        private RibbonGroup _appointmentsCustomersGroup = null;

        public RibbonGroup AppointmentsCustomersGroup
        {
            get
            {
                if (null == _appointmentsCustomersGroup)
                {
                    // Reading AppointmentsTab here creates the tab on first use, so the first
                    // appointment button read builds the tab, the group and the button in that
                    // order.
                    _appointmentsCustomersGroup = this.AppointmentsTab.Groups.AddGroup(
                        Properties.Resources.AppointmentsGroupText, nextControlId);

                }
                return _appointmentsCustomersGroup;
            }
            set
            {
                _appointmentsCustomersGroup = value;
            }
        }

        private CommandBarButton _newAppointmentButton = null;

        public CommandBarButton NewAppointmentButton
        {
            get
            {
                if (null == _newAppointmentButton)
                {
                    // Uses the icon-above-caption style, like the delete button below; refresh and
                    // print keep addButton's style.
                    _newAppointmentButton = addButton(this.AppointmentsCustomersGroup,
                        Properties.Resources.NewAppointmentButtonText);
                    _newAppointmentButton.IconId = ID_NEW_APPOINTMENT_ICON;
                    _newAppointmentButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _newAppointmentButton;
            }
            set
            {
                _newAppointmentButton = value;
            }
        }
        public event EventHandler NewAppointmentButtonClick;

        /// <summary>
        /// Reading NewAppointmentButton for the sender creates the button if it does not exist yet.
        /// </summary>
        public virtual void OnNewAppointmentButtonClick()
        {
            EventHandler newAppointmentButtonClickDelegate = NewAppointmentButtonClick;
            if (null != newAppointmentButtonClickDelegate)
            {
                newAppointmentButtonClickDelegate(NewAppointmentButton, new EventArgs());
            }
        }

        private CommandBarButton _deleteCustomerAppointmentButton = null;

        public CommandBarButton DeleteCustomerAppointmentButton
        {
            get
            {
                if (null == _deleteCustomerAppointmentButton)
                {
                    // Uses the generic delete caption resource and the delete icon, placed in the
                    // appointments group.
                    _deleteCustomerAppointmentButton = addButton(this.AppointmentsCustomersGroup,
                        Properties.Resources.DeleteButtonText);
                    _deleteCustomerAppointmentButton.IconId = ID_DELETE_ICON;
                    _deleteCustomerAppointmentButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _deleteCustomerAppointmentButton;
            }
            set
            {
                _deleteCustomerAppointmentButton = value;
            }
        }
        public event EventHandler DeleteCustomerAppointmentButtonClick;

        /// <summary>
        /// Reading DeleteCustomerAppointmentButton for the sender creates the button if needed.
        /// </summary>
        public virtual void OnDeleteCustomerAppointmentButtonClick()
        {
            EventHandler deleteCustomerAppointmentButtonClickDelegate = DeleteCustomerAppointmentButtonClick;
            if (null != deleteCustomerAppointmentButtonClickDelegate)
            {
                deleteCustomerAppointmentButtonClickDelegate(DeleteCustomerAppointmentButton, new EventArgs());
            }
        }

        private CommandBarButton _refreshAppointmentsButton = null;

        public CommandBarButton RefreshAppointmentsButton
        {
            get
            {
                if (null == _refreshAppointmentsButton)
                {
                    // Added to the appointments group with the refresh icon and no explicit style.
                    _refreshAppointmentsButton = addButton(this.AppointmentsCustomersGroup,
                        Properties.Resources.RefreshButtonText);
                    _refreshAppointmentsButton.IconId = ID_REFRESH_ICON;
                }
                return _refreshAppointmentsButton;
            }
            set
            {
                _refreshAppointmentsButton = value;
            }
        }
        public event EventHandler RefreshAppointmentsButtonClick;

        /// <summary>
        /// Reading RefreshAppointmentsButton for the sender creates the button if needed.
        /// </summary>
        public virtual void OnRefreshAppointmentsButtonClick()
        {
            EventHandler refreshAppointmentsButtonClickDelegate = RefreshAppointmentsButtonClick;
            if (null != refreshAppointmentsButtonClickDelegate)
            {
                refreshAppointmentsButtonClickDelegate(RefreshAppointmentsButton, new EventArgs());
            }
        }

        private CommandBarButton _printAppointmentsButton = null;

        public CommandBarButton PrintAppointmentsButton
        {
            get
            {
                if (null == _printAppointmentsButton)
                {
                    // Added to the appointments group with the print icon and no explicit style.
                    _printAppointmentsButton = addButton(this.AppointmentsCustomersGroup,
                        Properties.Resources.PrintButtonText);
                    _printAppointmentsButton.IconId = ID_PRINT_ICON;
                }
                return _printAppointmentsButton;
            }
            set
            {
                _printAppointmentsButton = value;
            }
        }
        public event EventHandler PrintAppointmentsButtonClick;

        /// <summary>
        /// Reading PrintAppointmentsButton for the sender creates the button if needed.
        /// </summary>
        public virtual void OnPrintAppointmentsButtonClick()
        {
            EventHandler printAppointmentsButtonClickDelegate = PrintAppointmentsButtonClick;
            if (null != printAppointmentsButtonClickDelegate)
            {
                printAppointmentsButtonClickDelegate(PrintAppointmentsButton, new EventArgs());
            }
        }

        #endregion

        #region Suppliers Tab
        /// <summary>
        /// Stays null until SuppliersTab is first read.
        /// </summary>
        private RibbonTab _suppliersTab = null;

        public RibbonTab SuppliersTab
        {
            get
            {
                if (null == _suppliersTab)
                {
                    // Inserted into RibbonBar the same way as AppointmentsTab, with nextControlId
                    // and the suppliers caption.
                    _suppliersTab = RibbonBar.InsertTab(nextControlId,
                        Properties.Resources.SuppliersTabText);
                }
                return _suppliersTab;
            }
            set
            {
                _suppliersTab = value;
            }
        }
        public event EventHandler SuppliersTabClick;

        /// <summary>
        /// Reading SuppliersTab for the sender inserts the tab if it does not exist yet.
        /// </summary>
        public virtual void OnSuppliersTabClick()
        {
            EventHandler suppliersTabClickDelegate = SuppliersTabClick;
            if (null != suppliersTabClickDelegate)
            {
                suppliersTabClickDelegate(SuppliersTab, new EventArgs());
            }
        }
        #endregion

    }
}
