/*
 * Builds the ribbon's quick-access buttons and the appointment Options and Tags groups when they
 * are first needed, and enables each tab's commands according to the signed-in user's role flags.
 * Every control property here follows one lazy pattern: when the backing field is null, the getter
 * creates the control, adds it to the ribbon, styles it and caches it, and the setter only stores
 * a reference. Each On...Click method raises its event with the matching control as sender, so
 * raising one before the control exists creates the control. The Show As combo box pairs with
 * AppointmentShowAsValue, which converts between its list index and AppointmentBusyStatus. The
 * Create...Tab methods only ever set Enabled or Checked to true and never turn anything off.
 */
using System;
using System.Windows.Forms;
using System.Reflection;
using XtremeCommandBars;
using static MelriVio.Core;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public partial class RibbonBarWrapper
    {
        /// <summary>
        /// Cached quick-access button. It stays null until LabourQuickAccessButton is first read.
        /// </summary>
        private CommandBarControl _labourQuickAccessButton;

        public CommandBarControl LabourQuickAccessButton
        {
            get
            {
                // The first read adds the button to the ribbon's quick-access area and caches it,
                // so later reads return the same control instead of adding another.
                if (_labourQuickAccessButton == null)
                {
                    _labourQuickAccessButton = RibbonBar.QuickAccessControls.Add(XTPControlType.xtpControlButton, nextControlId, "&Labour", false, false);
                    _labourQuickAccessButton.IconId = ID_TABLE_SMALL_ICON;
                }

                return _labourQuickAccessButton;
            }
            set
            {

                // Only the reference is stored. The control already on the ribbon is not removed,
                // and assigning null makes the next read add a fresh button.
                _labourQuickAccessButton = value;

            }

        }

        private CommandBarControl _searchQuickAccessButton;

        public CommandBarControl SearchQuickAccessButton
        {
            get
            {
                if (_searchQuickAccessButton == null)
                {
                    // Built the same way as the Labour button, with its own caption and icon.
                    _searchQuickAccessButton = RibbonBar.QuickAccessControls.Add(XTPControlType.xtpControlButton, nextControlId, "&Search", false, false);
                    _searchQuickAccessButton.IconId = ID_SEARCH_ICON;
                }

                return _searchQuickAccessButton;
            }
            set
            {

                _searchQuickAccessButton = value;

            }

        }

        public event EventHandler SearchQuickAccessButtonClick;

        /// <summary>
        /// Passes the SearchQuickAccessButton property as sender rather than the field, so the
        /// button is created if the event is raised before anything else has read it.
        /// </summary>
        public virtual void OnSearchQuickAccessButtonClick()
        {
            // Nothing happens when no handler is attached.
            if (SearchQuickAccessButtonClick != null)
            {
                SearchQuickAccessButtonClick(SearchQuickAccessButton, new EventArgs());
            }
        }

        private CommandBarControl _accountQuickAccessButton;

        public CommandBarControl AccountQuickAccessButton
        {
            get
            {
                if (_accountQuickAccessButton == null)
                {
                    _accountQuickAccessButton = RibbonBar.QuickAccessControls.Add(XTPControlType.xtpControlButton, nextControlId, "&Account", false, false);
                    _accountQuickAccessButton.IconId = ID_KEY_SMALL;
                    // Only the Account button gets a tooltip, and it uses the change-password
                    // resource text.
                    _accountQuickAccessButton.TooltipText = Resources.ChangePassword;
                }

                return _accountQuickAccessButton;
            }
            set
            {

                _accountQuickAccessButton = value;

            }

        }

        public event EventHandler AccountQuickAccessButtonClick;

        public virtual void OnAccountQuickAccessButtonClick()
        {
            if (AccountQuickAccessButtonClick != null)
            {
                // As with the other raisers, the sender is the lazily created Account button.
                AccountQuickAccessButtonClick(AccountQuickAccessButton, new EventArgs());
            }
        }


        private RibbonGroup _appointmentOptionsGroup;

        public RibbonGroup AppointmentOptionsGroup
        {
            get
            {
                // The group is added to EntityTab on first read, so EntityTab must be usable by
                // then.
                if (_appointmentOptionsGroup == null)
                {
                    _appointmentOptionsGroup = EntityTab.Groups.AddGroup(Resources.OptionsGroupText, nextControlId);
                    // ControlsGrouping is turned off for this group. The Tags group below does the
                    // same.
                    _appointmentOptionsGroup.ControlsGrouping = false;

                }

                return _appointmentOptionsGroup;
            }
            set
            {

                _appointmentOptionsGroup = value;

            }

        }


        private CommandBarComboBox _appointmentShowAsComboBox;

        public CommandBarComboBox AppointmentShowAsComboBox
        {
            get
            {
                // Reading AppointmentOptionsGroup here creates that group first if needed, so the
                // label and combo box always land in it, label first.
                if (_appointmentShowAsComboBox == null)
                {
                    CommandBarControl lblAppointmentStatus = AppointmentOptionsGroup.Add(XTPControlType.xtpControlLabel, nextControlId, "Show As:", Type.Missing, Type.Missing);
                    lblAppointmentStatus.IconId = ID_SHOWAS_ICON;

                    // The add result is cast to CommandBarComboBox, which assumes
                    // xtpControlComboBox yields that control type.
                    _appointmentShowAsComboBox = (CommandBarComboBox)AppointmentOptionsGroup.Add(XTPControlType.xtpControlComboBox, nextControlId, "", Type.Missing, Type.Missing);
                    _appointmentShowAsComboBox.DropDownListStyle = false;
                    _appointmentShowAsComboBox.Width = 120;
                    _appointmentShowAsComboBox.AutoComplete = true;

                    // The drop-down is a separate popup command bar that holds a gallery. It is
                    // not a plain list of combo items.
                    CommandBar popup = CommandBar.Add("Combo Popup", XTPBarPosition.xtpBarPopup);

                    // Each gallery item's id is the int value of its AppointmentBusyStatus, and
                    // its caption comes from Appointment.GetStatusDescription.
                    CommandBarGalleryItems statusItems = CommandBar.CreateGalleryItems(nextControlId);
                    statusItems.ItemWidth = 0;
                    // The gallery is 68 high and each row is 17 high, so 68 / 17 = 4 rows: exactly
                    // the four statuses added below, with no scrolling.
                    statusItems.ItemHeight = 17;
                    // Items are added in the order Free, Tentative, Busy, OutOfOffice. The index
                    // mapping in AppointmentShowAsValue follows this order.
                    statusItems.AddItem((int)AppointmentBusyStatus.Free, Appointment.GetStatusDescription(AppointmentBusyStatus.Free));
                    statusItems.AddItem((int)AppointmentBusyStatus.Tentative, Appointment.GetStatusDescription(AppointmentBusyStatus.Tentative));
                    statusItems.AddItem((int)AppointmentBusyStatus.Busy, Appointment.GetStatusDescription(AppointmentBusyStatus.Busy));
                    statusItems.AddItem((int)AppointmentBusyStatus.OutOfOffice, Appointment.GetStatusDescription(AppointmentBusyStatus.OutOfOffice));

                    // The cast to CommandBarGallery relies on xtpControlGallery producing a
                    // gallery control.
                    CommandBarGallery statusGallery = (CommandBarGallery)popup.Controls.Add(XTPControlType.xtpControlGallery, nextControlId, "", -1, false);
                    // The gallery's width of 120 matches the combo box width set above.
                    statusGallery.Width = 120;
                    statusGallery.Height = 68;
                    statusGallery.Items = statusItems;

                    // Attaching the popup makes the combo box show the status gallery as its
                    // drop-down.
                    _appointmentShowAsComboBox.CommandBar = popup;

                }

                return _appointmentShowAsComboBox;
            }
            set
            {

                _appointmentShowAsComboBox = value;

            }

        }

        /// <summary>
        /// Converts between the combo box list index and a busy status, using indices 1 to 4 in the
        /// order the statuses were added to the gallery.
        /// </summary>
        public AppointmentBusyStatus AppointmentShowAsValue
        {
            get
            {
                // Reading ListIndex goes through the AppointmentShowAsComboBox getter, so the
                // Options group, label, combo box and gallery are all built on first use.
                switch (this.AppointmentShowAsComboBox.ListIndex)
                {
                    case 1:
                        return AppointmentBusyStatus.Free;
                    case 2:
                        return AppointmentBusyStatus.Tentative;
                    case 4:
                        return AppointmentBusyStatus.OutOfOffice;
                    // Index 3 and any index outside 1, 2 and 4 are reported as Busy.
                    default:
                        // 3
                        return AppointmentBusyStatus.Busy;

                }
            }
            set
            {
                // A status outside these four cases matches no branch, so ListIndex stays as it
                // was.
                switch (value)
                {
                    case AppointmentBusyStatus.Free:
                        this.AppointmentShowAsComboBox.ListIndex = 1;
                        break;
                    case AppointmentBusyStatus.Tentative:
                        this.AppointmentShowAsComboBox.ListIndex = 2;
                        break;
                    case AppointmentBusyStatus.Busy:
                        this.AppointmentShowAsComboBox.ListIndex = 3;
                        break;
                    case AppointmentBusyStatus.OutOfOffice:
                        this.AppointmentShowAsComboBox.ListIndex = 4;
                        break;

                }
            }
        }

        public event EventHandler AppointmentShowAsComboBoxClick;

        /// <summary>
        /// The sender is the combo box itself, not the selected status. Handlers can read
        /// AppointmentShowAsValue to get the choice.
        /// </summary>
        public virtual void OnAppointmentShowAsComboBoxClick()
        {
            if (AppointmentShowAsComboBoxClick != null)
            {
                AppointmentShowAsComboBoxClick(AppointmentShowAsComboBox, new EventArgs());
            }

        }

        private RibbonGroup _appointmentTagsGroup;

        public RibbonGroup AppointmentTagsGroup
        {
            get
            {
                // Like the Options group, this group goes onto EntityTab when first read.
                if (_appointmentTagsGroup == null)
                {
                    _appointmentTagsGroup = EntityTab.Groups.AddGroup(Resources.TagsGroupText, nextControlId);
                    _appointmentTagsGroup.ControlsGrouping = false;
                }

                return _appointmentTagsGroup;
            }
            set
            {

                _appointmentTagsGroup = value;

            }

        }

        private CommandBarButton _AppointmentPrivateButton;

        public CommandBarButton AppointmentPrivateButton
        {
            get
            {
                // The addButton helper places the button in AppointmentTagsGroup. Reading that
                // property creates the group first if needed.
                if (_AppointmentPrivateButton == null)
                {
                    _AppointmentPrivateButton = addButton(AppointmentTagsGroup, MelriVio.Properties.Resources.PrivateButtonText);
                    _AppointmentPrivateButton.IconId = ID_LOCK_SMALL_ICON;
                    // Icon-and-caption style is shared by the Private, High Importance and Low
                    // Importance buttons in the Tags group.
                    _AppointmentPrivateButton.Style = XTPButtonStyle.xtpButtonIconAndCaption;
                }

                return _AppointmentPrivateButton;
            }
            set
            {

                _AppointmentPrivateButton = value;

            }

        }


        public event EventHandler AppointmentPrivateButtonClick;

        public virtual void OnAppointmentPrivateButtonClick()
        {
            if (AppointmentPrivateButtonClick != null)
            {
                AppointmentPrivateButtonClick(AppointmentPrivateButton, new EventArgs());
            }
        }

        private CommandBarButton _AppointmentHighImportanceButton;

        public CommandBarButton AppointmentHighImportanceButton
        {
            get
            {
                if (_AppointmentHighImportanceButton == null)
                {
                    // Same construction as the Private button, with its own caption and icon.
                    _AppointmentHighImportanceButton = addButton(AppointmentTagsGroup, MelriVio.Properties.Resources.HighImportanceButtonText);
                    _AppointmentHighImportanceButton.IconId = ID_HIGH_PRIORITY_ICON;
                    _AppointmentHighImportanceButton.Style = XTPButtonStyle.xtpButtonIconAndCaption;
                }

                return _AppointmentHighImportanceButton;
            }
            set
            {

                _AppointmentHighImportanceButton = value;

            }

        }


        public event EventHandler AppointmentHighImportanceButtonClick;

        public virtual void OnAppointmentHighImportanceButtonClick()
        {
            if (AppointmentHighImportanceButtonClick != null)
            {
                AppointmentHighImportanceButtonClick(AppointmentHighImportanceButton, new EventArgs());
            }
        }

        private CommandBarButton _AppointmentLowImportanceButton;

        public CommandBarButton AppointmentLowImportanceButton
        {
            get
            {
                if (_AppointmentLowImportanceButton == null)
                {
                    // Same construction as the other Tags buttons, with its own caption and icon.
                    _AppointmentLowImportanceButton = addButton(AppointmentTagsGroup, MelriVio.Properties.Resources.LowImportanceButtonText);
                    _AppointmentLowImportanceButton.IconId = ID_LOW_PRIORITY_ICON;
                    _AppointmentLowImportanceButton.Style = XTPButtonStyle.xtpButtonIconAndCaption;
                }

                return _AppointmentLowImportanceButton;
            }
            set
            {

                _AppointmentLowImportanceButton = value;

            }

        }


        public event EventHandler AppointmentLowImportanceButtonClick;

        public virtual void OnAppointmentLowImportanceButtonClick()
        {
            if (AppointmentLowImportanceButtonClick != null)
            {
                AppointmentLowImportanceButtonClick(AppointmentLowImportanceButton, new EventArgs());
            }
        }

        private CommandBarButton _decodeSerialNumberButton;

        public CommandBarButton DecodeSerialNumberButton
        {
            get
            {
                if (_decodeSerialNumberButton == null)
                {
                    // The caption comes from EditionWrapper.GetValue with a lookup key and the
                    // resource text as arguments. The button sits in ActionsEntityGroup rather
                    // than the appointment groups.
                    _decodeSerialNumberButton = addButton(ActionsEntityGroup, EditionWrapper.GetValue("DecodeSerialNumberText", MelriVio.Properties.Resources.DecodeSerialNumberText));
                    _decodeSerialNumberButton.IconId = ID_DECODE;
                    // This button shows its caption below the icon, unlike the Tags buttons, which
                    // use icon-and-caption.
                    _decodeSerialNumberButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _decodeSerialNumberButton;
            }
            set
            {

                _decodeSerialNumberButton = value;

            }

        }

        public event EventHandler DecodeSerialNumberButtonClick;

        public virtual void OnDecodeSerialNumberButtonClick()
        {
            if (DecodeSerialNumberButtonClick != null)
            {
                DecodeSerialNumberButtonClick(DecodeSerialNumberButton, new EventArgs());
            }
        }



        /// <summary>
        /// This property has no setter. The controlFile field is filled only here, on first read.
        /// </summary>
        public CommandBarPopup ControlFile
        {
            get
            {
                if (controlFile == null)
                {
                    // AddSystemButton is called only while controlFile is null, so repeated reads
                    // reuse the single system button.
                    controlFile = this.RibbonBar.AddSystemButton();
                }

                return controlFile;

            }

        }


        private void CreateOrb()
        {
        }


        /// <summary>
        /// Enables Home tab commands. The Interaction button needs either the estimate or the order
        /// permission, and each of the other two New buttons needs its own flag.
        /// </summary>
        public void CreateHomeTab()
        {
            if (AuthenticatedUser.Role.OrdersCanCreateEstimate || AuthenticatedUser.Role.OrdersCanCreateOrder)
            {
                HomeNewInteractionButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.OrdersCanCreateEstimate)
            {
                HomeNewEstimateButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.OrdersCanCreateOrder)
            {
                HomeNewOrderButton.Enabled = true;
            }

            // The New Items button and the search combo box are enabled for every role.
            HomeNewItemsButton.Enabled = true;

            HomeSearchComboBox.Enabled = true;
        }

        /// <summary>
        /// Enables Orders tab commands. Creation, void and credit commands are gated by role flags.
        /// Open, refresh, print, display filters and find commands are enabled for every role.
        /// </summary>
        public void CreateOrdersTab()
        {
            if (AuthenticatedUser.Role.OrdersCanCreateEstimate)
            {
                NewEstimateButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.OrdersCanCreateOrder)
            {
                NewOrderButton.Enabled = true;
            }

            OpenOrderButton.Enabled = true;

            RefreshOrdersButton.Enabled = true;


            // Duplicating needs either creation right. For example, a role with only
            // OrdersCanCreateEstimate still gets Duplicate but not New Order.
            if (AuthenticatedUser.Role.OrdersCanCreateEstimate || AuthenticatedUser.Role.OrdersCanCreateOrder)
            {
                DuplicateOrderButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.OrdersCanVoid)
            {
                VoidOrderButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.OrdersCanCredit)
            {
                CreditOrderButton.Enabled = true;
            }

            // Both print popups are enabled unconditionally, with no report-permission check.
            PrintPreviewOrdersPopup.Enabled = true;
            PrintToPrinterOrdersPopup.Enabled = true;

            DisplayOrdersShowAllButton.Enabled = true;
            DisplayOrdersShowWipButton.Enabled = true;
            DisplayOrdersShowInvoicedButton.Enabled = true;
            DisplayOrdersShowVoidedButton.Enabled = true;

            DisplayEstimatesShowOpenButton.Enabled = true;
            DisplayEstimatesShowConvertedButton.Enabled = true;
            DisplayEstimatesShowCancelledButton.Enabled = true;

            FindOrderButton.Enabled = true;
            GoToOrderButton.Enabled = true;
            SelectOrderButton.Enabled = true;

            ClearFindOrderButton.Enabled = true;


        }

        /// <summary>
        /// Enables Customers tab commands. Create, delete, payment, interest and each report button
        /// are gated by their own role flag, and the remaining commands are enabled for every role.
        /// </summary>
        public void CreateCustomersTab()
        {
            if (AuthenticatedUser.Role.CustomersCanCreate)
            {
                NewCustomerButton.Enabled = true;
            }

            OpenCustomerButton.Enabled = true;

            if (AuthenticatedUser.Role.CustomersCanDelete)
            {
                DeleteCustomerButton.Enabled = true;
            }

            RefreshCustomersButton.Enabled = true;

            if (AuthenticatedUser.Role.CustomersCanAcceptPayment)
            {
                AccountReceivablesPaymentButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.CustomersCanApplyInterest)
            {
                AccountReceivablesInterestButton.Enabled = true;
            }

            DisplayCustomersShowAllButton.Enabled = true;
            DisplayCustomersShowActiveButton.Enabled = true;
            DisplayCustomersShowInactiveButton.Enabled = true;
            // Active is checked as the starting display choice, while All and Inactive are left
            // unchecked by this method.
            DisplayCustomersShowActiveButton.Checked = true;

            // Each report has its own flag, so a role can see any subset of these reports.
            if (AuthenticatedUser.Role.CustomersShowListReport)
            {
                CustomerListReportButton.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowStatementReport)
            {
                CustomerStatementReportButton.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowChargeReport)
            {
                CustomerChargesReportButton.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowAgedListReport)
            {
                CustomerAgedListReportButton.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowAccountHistoryReport)
            {
                CustomerAccountHistoryReportButton.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowAccountStatementsReport)
            {
                CustomerAccountStatementsReportPopup.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowCreditReport)
            {
                CustomerCreditReportButton.Enabled = true;
            }
            if (AuthenticatedUser.Role.CustomersShowOustandingChargeListReport)
            {
                CustomerOutstandingChargeListButton.Enabled = true;
            }

            FindCustomerButton.Enabled = true;
            GoToCustomerButton.Enabled = true;
            SelectCustomerButton.Enabled = true;

            ClearFindCustomerButton.Enabled = true;
        }


        /// <summary>
        /// Enables Appointments tab commands. New and Delete are gated by role flags, while Refresh
        /// and Print are enabled for every role.
        /// </summary>
        public void CreateAppointmentsTab()
        {
            if (AuthenticatedUser.Role.AppointmentsCanCreate)
            {
                NewAppointmentButton.Enabled = true;
            }


            if (AuthenticatedUser.Role.AppointmentsCanDelete)
            {
                DeleteCustomerAppointmentButton.Enabled = true;
            }

            RefreshAppointmentsButton.Enabled = true;

            PrintAppointmentsButton.Enabled = true;
        }


        /// <summary>
        /// Enables Suppliers tab commands. Create, delete and the list report are gated by role
        /// flags.
        /// </summary>
        public void CreateSuppliersTab()
        {
            if (AuthenticatedUser.Role.SuppliersCanCreate)
            {
                NewSupplierButton.Enabled = true;
            }

            OpenSupplierButton.Enabled = true;

            if (AuthenticatedUser.Role.SuppliersCanDelete)
            {
                DeleteSupplierButton.Enabled = true;
            }

            RefreshSuppliersButton.Enabled = true;

            DisplaySuppliersShowAllButton.Enabled = true;
            DisplaySuppliersShowActiveButton.Enabled = true;
            DisplaySuppliersShowInactiveButton.Enabled = true;
            // As on the Customers tab, Active is checked as the starting display choice.
            DisplaySuppliersShowActiveButton.Checked = true;

            if (AuthenticatedUser.Role.SuppliersShowListReport)
            {
                SupplierListReportButton.Enabled = true;
            }

            FindSupplierButton.Enabled = true;
            GoToSupplierButton.Enabled = true;
            SelectSupplierButton.Enabled = true;

            ClearFindSupplierButton.Enabled = true;
        }

        /// <summary>
        /// Enables Stock tab commands. Create, delete and each of the four reports are gated by
        /// their own role flag.
        /// </summary>
        public void CreateStockItemsTab()
        {
            if (AuthenticatedUser.Role.StockCanCreate)
            {
                NewStockItemButton.Enabled = true;
            }

            OpenStockItemButton.Enabled = true;
            if (AuthenticatedUser.Role.StockCanDelete)
            {
                DeleteStockItemButton.Enabled = true;
            }

            DisplayStockItemsShowAllButton.Enabled = true;
            DisplayStockItemsShowActiveButton.Enabled = true;
            DisplayStockItemsShowInactiveButton.Enabled = true;
            // Active is checked as the starting display choice for stock items.
            DisplayStockItemsShowActiveButton.Checked = true;

            RefreshStockItemsButton.Enabled = true;

            if (AuthenticatedUser.Role.StockShowPriceBookReport)
            {
                StockPriceBookReportButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.StockShowGrossMarginReport)
            {
                StockGrossMarginReportButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.StockShowLocationListReport)
            {
                StockLocationListReportButton.Enabled = true;
            }

            if (AuthenticatedUser.Role.StockShowSalesHistoryReport)
            {
                StockSalesHistoryCategoryListReportButton.Enabled = true;
            }

            FindStockItemButton.Enabled = true;
            GoToStockItemButton.Enabled = true;
            SelectStockItemButton.Enabled = true;
            ClearFindStockItemButton.Enabled = true;


        }

        /// <summary>
        /// Enables Service Items tab commands. Only New and Delete are gated by role flags.
        /// </summary>
        public void CreateServiceItemTab()
        {
            if (AuthenticatedUser.Role.ServiceItemsCanCreate)
            {
                NewServiceItemButton.Enabled = true;
            }

            OpenServiceItemButton.Enabled = true;
            if (AuthenticatedUser.Role.ServiceItemsCanDelete)
            {
                DeleteServiceItemButton.Enabled = true;
            }

            DisplayServiceItemsShowAllButton.Enabled = true;
            DisplayServiceItemsShowActiveButton.Enabled = true;
            DisplayServiceItemsShowInactiveButton.Enabled = true;
            // Active is checked as the starting display choice, matching the other list tabs.
            DisplayServiceItemsShowActiveButton.Checked = true;
            RefreshServiceButton.Enabled = true;
            FindServiceItemButton.Enabled = true;
            GoToServiceItemButton.Enabled = true;
            SelectServiceItemButton.Enabled = true;
            ClearFindServiceItemButton.Enabled = true;


        }

    }
}
