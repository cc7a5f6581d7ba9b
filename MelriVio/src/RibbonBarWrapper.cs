/*
 * Wraps an AxCommandBars host control, creating a ribbon bar on it and adding buttons, popups and
 * combo boxes to ribbon groups. The constructor stores the host, subscribes CommandBar_Execute to
 * its Execute event and turns on keyboard and screen tips; after that the RibbonBar property
 * creates the ribbon on its first read. The add helpers give each new control an id from a shared
 * counter that starts at 200, so the ids a control receives depend on the order in which the
 * helpers are called. The constants give fixed ids in separate numeric ranges, and the private
 * fields hold references to tabs, groups and controls, each null until assigned.
 */
using System.Windows.Forms;


using MelriVio.Data;
using MelriVio.Reporting.CoreReports;

using AxXtremeCommandBars;
using XtremeCommandBars;

namespace MelriVio
{
	public partial class RibbonBarWrapper
	{
        #region Control Values

        /// <summary>
        /// Fixed ids in the 100–104 range; because these are const, their values are compiled into
        /// any caller, so changing one means rebuilding the code that uses it.
        /// </summary>
        public const int ID_SYSTEM_ICON = 100;
        public const int ID_FILE_NEW_ORDER = 101;
        public const int ID_FILE_EXIT = 102;
        public const int ID_OPTIONS_SETTINGS = 103;
        public const int ID_USER_PREFERENCES = 104;

        /// <summary>
        /// Icon ids numbered 1 to 21 with no gaps; the small entity icons below restart at 50.
        /// </summary>
        public const int ID_REFRESH_ICON = 1;
        public const int ID_FIND_ICON = 2;
        public const int ID_REPORT_ICON = 3;
        public const int ID_LIST_ICON = 4;
        public const int ID_CALENDAR_ICON = 5;
        public const int ID_FILTER_SMALL_ICON = 6;
        public const int ID_GOTO_SMALL_ICON = 7;
        public const int ID_OPEN_ICON = 8;
        public const int ID_DELETE_ICON = 9;
        public const int ID_PRINT_ICON = 10;
        public const int ID_PRINT_PREVIEW_ICON = 11;
        public const int ID_LOCK_SMALL_ICON = 12;
        public const int ID_REDO_SMALL_ICON = 13;
        public const int ID_DELETE_SMALL_ICON = 14;
        public const int ID_CURSOR_ICON = 15;
        public const int ID_CLEAR_ICON = 16;
        public const int ID_FIND_SMALL_ICON = 17;
        public const int ID_SEARCH_ICON = 18;
        public const int ID_DECODE = 19;
        public const int ID_KEY_SMALL = 20;
        public const int ID_REDO_LARGE_ICON = 21;
        /// <summary>
        /// Second icon block, 50 to 55, with the appointment icon following at 56.
        /// </summary>
        public const int ID_CUSTOMER_SMALL_ICON = 50;
        public const int ID_SUPPLIER_SMALL_ICON = 51;
        public const int ID_SERVICEITEM_SMALL_ICON = 52;
        public const int ID_STOCKITEM_SMALL_ICON = 53;
        public const int ID_OTHERITEM_SMALL_ICON = 54;
        public const int ID_TECHNICIAN_SMALL_ICON = 55;

        public const int ID_APPOINTMENT_SMALL_ICON = 56;

        /// <summary>
        /// New-record icon ids run 200 to 211. The controlId counter below also starts at 200, so
        /// the first control added through a helper gets the same number as ID_NEW_CUSTOMER_ICON.
        /// </summary>
        public const int ID_NEW_CUSTOMER_ICON = 200;
        public const int ID_NEW_SUPPLIER_ICON = 201;
        public const int ID_NEW_ORDER_ICON = 202;
        public const int ID_NEW_STOCKITEM_ICON = 203;
        public const int ID_NEW_SERVICEITEM_ICON = 204;
        public const int ID_NEW_TECHNICIAN_ICON = 205;
        public const int ID_NEW_APPOINTMENT_ICON = 206;
        public const int ID_NEW_OTHER_ICON = 207;
        public const int ID_NEW_ITEMS_ICON = 208;
        public const int ID_NEW_GENERIC_ICON = 209;
        public const int ID_NEW_ESTIMATE_ICON = 210;
        public const int ID_NEW_INTERACTION_ICON = 211;

        /// <summary>
        /// Record-action and settings icon ids occupy 500 to 509.
        /// </summary>
        public const int ID_DUPLICATE_ORDER_ICON = 500;
        public const int ID_SETTINGS_ICON = 501;
        public const int ID_TABLE_ICON = 502;
        public const int ID_TABLE_PROPERTIES_ICON = 503;
        public const int ID_BLUE_CHECKMARK_ICON = 504;
        public const int ID_GREEN_CHECKMARK_ICON = 505;
        public const int ID_COMPANY_PREFERENCES_ICON = 506;
        public const int ID_DUPLICATE_ESTIMATE_ICON = 507;
        public const int ID_CANCEL_ESTIMATE_ICON = 508;
        public const int ID_CONVERT_ESTIMATE_TO_ORDER_ICON = 509;

        /// <summary>
        /// Account and price icon ids start at 600; the save and print set below starts at 700.
        /// </summary>
        public const int ID_INTEREST_ICON = 600;
        public const int ID_PAYMENT_ICON = 601;
        public const int ID_PRICE_CHANGE_ICON = 602;
        public const int ID_SAVE_AND_CLOSE_ICON = 700;
        public const int ID_SAVE_SMALL_ICON = 701;
        public const int ID_PRINT_SMALL_ICON = 702;
        public const int ID_TABLE_SMALL_ICON = 703;

        /// <summary>
        /// Display and priority icon ids use 800 to 802.
        /// </summary>
        public const int ID_SHOWAS_ICON = 800;
        public const int ID_LOW_PRIORITY_ICON = 801;
        public const int ID_HIGH_PRIORITY_ICON = 802;

        #endregion

        #region CommandBars

        /// <summary>
        /// Host control that every ribbon, tab and control here hangs from; it is set only in the
        /// constructor, and RibbonBar reads it on first access.
        /// </summary>
        private AxCommandBars CommandBar;

        private CommandBarPopup controlFile;

        #endregion

        #region RibbonBar

        /// <summary>
        /// Backing field for RibbonBar; it stays null until the getter runs or a value is assigned
        /// through the setter.
        /// </summary>
        private RibbonBar _ribbonBar;
        public RibbonBar RibbonBar
        {
            get
            {
                // Lazy creation: the ribbon is added to the host on the first read, and again on
                // any read after the property has been set to null.
                if (this._ribbonBar == null)
                {
                    // AddRibbonBar is called with the fixed name "RibbonMain", so each time this
                    // branch runs it asks the host for another ribbon under the same name.
                    this._ribbonBar = CommandBar.AddRibbonBar("RibbonMain");
                    // The stretched flag makes the ribbon dock across the full width of the host
                    // rather than sizing to its content.
                    this._ribbonBar.EnableDocking(XTPToolBarFlags.xtpFlagStretched);
                    // With these two flags off, the user can neither customize the quick access
                    // bar nor collapse the ribbon.
                    this._ribbonBar.AllowQuickAccessCustomization = false;
                    this._ribbonBar.AllowMinimize = false;
                }

                return this._ribbonBar;
            }
            set
            {
                // Assigning replaces the ribbon without calling AddRibbonBar; assigning null makes
                // the next read create a new one.
                this._ribbonBar = value;
            }
        }

        public Site Site
        {
            // Reads Program.CurrentSite on every access and keeps no copy, so a change to the
            // current site shows up at once.
            get { return Program.CurrentSite; }
        }

        #endregion

        #region RibbonBar::Tabs

        #region Home

        /// <summary>
        /// References to the Home tab's new-record buttons; each is null until assigned.
        /// </summary>
        private CommandBarButton _homeNewCustomerButton;
        private CommandBarButton _homeNewSupplierButton;
        private CommandBarButton _homeNewAppointmentButton;
        private CommandBarButton _homeNewServiceItemButton;
        private CommandBarButton _homeNewStockItemButton;
        private CommandBarButton _homeNewOtherItemButton;
        private CommandBarButton _homeNewTechnicianButton;

        /// <summary>
        /// Id counter shared by addButton, addButtonPopUp and addComboBox. For example, adding a
        /// button, then a popup, then a combo box gives them 200, 201 and 202.
        /// </summary>
        private int controlId = 200;
        /// <summary>
        /// Post-increment: each read returns the current value and then raises it by one. Reading
        /// this property even once outside a helper, for example in a debugger watch, uses up an id
        /// and shifts every id handed out later.
        /// </summary>
        private int nextControlId { get { return controlId++; } }

        #endregion

        #region Orders

        /// <summary>
        /// Order and estimate controls, with print, display and find groups. The select popup is
        /// typed as a popup, while its all, none and inverted entries are held as the more general
        /// CommandBarControl.
        /// </summary>
        private CommandBarButton _duplicateOrderButton;
        private CommandBarButton _completeOrderButton;
        private CommandBarButton _checkoutOrderButton;
        private CommandBarButton _cancelEstimateButton;
        private CommandBarButton _convertEstimateButton;
        private RibbonGroup _printOrdersGroup;
        private CommandBarButton _printPreviewOrdersCustomerButton;
        private CommandBarButton _printPreviewOrdersTechnicianButton;
        private CommandBarPopup _printPreviewOrdersPopup;
        private CommandBarButton _printToPrinterOrdersCustomerButton;
        private CommandBarButton _printToPrinterOrdersTechnicianButton;
        private CommandBarPopup _printToPrinterOrdersPopup;
        private RibbonGroup _displayOrdersGroup;
        private CommandBarButton _displayOrdersShowAllButton;
        private CommandBarButton _displayOrdersShowWipButton;
        private CommandBarButton _displayOrdersShowInvoicedButton;
        private CommandBarButton _displayOrdersShowVoidedButton;
        private CommandBarButton _displayEstimatesShowOpenButton;
        private CommandBarButton _displayEstimatesShowConvertedButton;
        private CommandBarButton _displayEstimatesShowCancelledButton;
        private RibbonGroup _findOrdersGroup;
        private CommandBarButton _findOrderButton;
        private CommandBarButton _goToOrderButton;
        private CommandBarPopup _selectOrderButton;
        private CommandBarControl _selectAllOrderButton;
        private CommandBarControl _selectNoneOrderButton;
        private CommandBarControl _selectInvertedOrderButton;
        private CommandBarButton _clearFindOrderButton;

        #endregion

        #region Customers

        /// <summary>
        /// Customer tab controls: the common actions, account receivables, display filters, reports
        /// and the tab itself.
        /// </summary>
        private RibbonTab _customersTab;
        private RibbonGroup _commonCustomersGroup;
        private CommandBarButton _newCustomerButton;
        private CommandBarButton _openCustomerButton;
        private CommandBarButton _deleteCustomerButton;
        private CommandBarButton _refreshCustomersButton;
        private RibbonGroup _accountReceivablesGroup;
        private CommandBarButton _accountReceivablesPaymentButton;
        private CommandBarButton _accountReceivablesInterestButton;
        private RibbonGroup _displayCustomersGroup;
        private CommandBarButton _displayCustomersShowAllButton;
        private CommandBarButton _displayCustomersShowActiveButton;
        private CommandBarButton _displayCustomersShowInactiveButton;
        private RibbonGroup _customerReportsGroup;
        private CommandBarButton _customerListReportButton;
        private CommandBarButton _customerStatementReportButton;
        private CommandBarButton _customerChargesReportButton;
        private CommandBarButton _customerAccountHistoryReportButton;

        #endregion

        #region Appointments


        #endregion

        #region Suppliers

        /// <summary>
        /// Supplier controls follow the same pattern as the stock, other-item and technician
        /// sections: common, display, reports and find groups, plus a select popup with all, none
        /// and inverted entries.
        /// </summary>
        private RibbonGroup _commonSuppliersGroup;
        private CommandBarButton _newSupplierButton;
        private CommandBarButton _openSupplierButton;
        private CommandBarButton _deleteSupplierButton;
        private CommandBarButton _refreshSuppliersButton;
        private RibbonGroup _displaySuppliersGroup;
        private CommandBarButton _displaySuppliersShowAllButton;
        private CommandBarButton _displaySuppliersShowActiveButton;
        private CommandBarButton _displaySuppliersShowInactiveButton;
        private RibbonGroup _supplierReportsGroup;
        private CommandBarButton _supplierListReportButton;        
        private RibbonGroup _findSuppliersGroup;
        private CommandBarButton _findSupplierButton;
        private CommandBarButton _goToSupplierButton;
        private CommandBarPopup _selectSupplierButton;
        private CommandBarControl _selectAllSupplierButton;
        private CommandBarControl _selectNoneSupplierButton;
        private CommandBarControl _selectInvertedSupplierButton;
        private CommandBarButton _clearFindSupplierButton;

        #endregion

        #region Stock Items

        /// <summary>
        /// Stock item tab controls, including five report buttons in one reports group.
        /// </summary>
        private RibbonTab _stockItemsTab;
        private RibbonGroup _commonStockItemsGroup;
        private CommandBarButton _newStockItemButton;
        private CommandBarButton _openStockItemButton;
        private CommandBarButton _deleteStockItemButton;
        private CommandBarButton _refreshStockItemsButton;
        private RibbonGroup _displayStockItemsGroup;
        private CommandBarButton _displayStockItemsShowAllButton;
        private CommandBarButton _displayStockItemsShowActiveButton;
        private CommandBarButton _displayStockItemsShowInactiveButton;
        private RibbonGroup _stockReportsGroup;
        private CommandBarButton _stockPriceBookReportButton;
        private CommandBarButton _stockGrossMarginReportButton;
        private CommandBarButton _stockLocationListReportButton;
        private CommandBarButton _stockSalesHistoryCategoryListReportButton;
        private CommandBarButton _stockSalesHistoryReportButton;        
        private RibbonGroup _findStockItemsGroup;
        private CommandBarButton _findStockItemButton;
        private CommandBarButton _goToStockItemButton;
        private CommandBarPopup _selectStockItemButton;
        private CommandBarControl _selectAllStockItemButton;
        private CommandBarControl _selectNoneStockItemButton;
        private CommandBarControl _selectInvertedStockItemButton;
        private CommandBarButton _clearFindStockItemButton;

        #endregion

        #region Service Items

        /// <summary>
        /// Service item tab with its common group and the new and open buttons.
        /// </summary>
        private RibbonTab _serviceItemTab;
        private RibbonGroup _commonServiceGroup;
        private CommandBarButton _newServiceItemButton;
        private CommandBarButton _openServiceItemButton;

        #endregion

        #region Other Items

        /// <summary>
        /// Other-item display, report and find controls.
        /// </summary>
        private CommandBarButton _displayOthersShowActiveButton;
        private CommandBarButton _displayOthersShowInactiveButton;
        private RibbonGroup _otherReportsGroup;
        private CommandBarButton _otherListReportButton;
        private RibbonGroup _findOtherItemsGroup;
        private CommandBarButton _findOtherItemButton;
        private CommandBarButton _goToOtherItemButton;
        private CommandBarPopup _selectOtherItemButton;
        private CommandBarControl _selectAllOtherItemButton;
        private CommandBarControl _selectNoneOtherItemButton;
        private CommandBarControl _selectInvertedOtherItemButton;
        private CommandBarButton _clearFindOtherItemButton;

        #endregion

        #region Technician

        /// <summary>
        /// Technician tab controls, including list and efficiency report buttons.
        /// </summary>
        private RibbonTab _technicianTab;
        private RibbonGroup _commonTechnicianGroup;
        private CommandBarButton _newTechnicianButton;
        private CommandBarButton _openTechnicianButton;
        private CommandBarButton _deleteTechnicianButton;
        private CommandBarButton _refreshTechniciansButton;
        private RibbonGroup _displayTechniciansGroup;
        private CommandBarButton _displayTechniciansShowAllButton;
        private CommandBarButton _displayTechniciansShowActiveButton;
        private CommandBarButton _displayTechniciansShowInactiveButton;
        private RibbonGroup _technicianReportsGroup;
        private CommandBarButton _technicianListReportButton;
        private CommandBarButton _technicianEfficiencyReportButton;
        private RibbonGroup _findTechniciansGroup;
        private CommandBarButton _findTechnicianButton;
        private CommandBarButton _goToTechnicianButton;
        private CommandBarPopup _selectTechnicianButton;
        private CommandBarControl _selectAllTechnicianButton;
        private CommandBarControl _selectNoneTechnicianButton;
        private CommandBarControl _selectInvertedTechnicianButton;
        private CommandBarButton _clearFindTechnicianButton;

        #endregion

        #region Management
        
        /// <summary>
        /// Management tab: options and custom fields, list editors, bulk tasks such as price
        /// changes and balance forward, and management reports.
        /// </summary>
        private RibbonTab _managementTab;
        private RibbonGroup _commonManagementGroup;
        private CommandBarButton _optionsManagementButton;
        private CommandBarButton _customFieldsManagementButton;
        private RibbonGroup _listsManagementGroup;
        private CommandBarButton _additionalFeeListManagementButton;
        private CommandBarButton _creditCardListManagementButton;
        private CommandBarButton _salesCategoriesManagementButton;
        private CommandBarButton _stockCategoriesManagementButton;
        private CommandBarButton _taxProfileListManagementButton;
        private CommandBarButton _userListManagementButton;
        private CommandBarButton _labourListManagementButton;
        private CommandBarButton _roleListManagementButton;
        private CommandBarButton _paidOutListManagementButton;
        private RibbonGroup _tasksManagementGroup;
        private CommandBarButton _labourPriceChangeButton;
        private CommandBarButton _stockItemPriceChangeButton;
        private CommandBarButton _balanceForwardButton;
        private RibbonGroup _managementReportsGroup;
        private CommandBarButton _managementSalesCategoryListReportButton;
        private CommandBarButton _managementReconciliationReportButton;
        private CommandBarButton _managementInspectionsDueReportButton;
        private CommandBarButton _managementLabourCodeListReportButton;
        private CommandBarButton _managementUnresolvedAttentionItemsReportButton;
        private CommandBarButton _managementVoidsReportButton;

        #endregion

        #region Entity Tab

        /// <summary>
        /// Tab and groups for a single open record, with its save-and-close, delete and new
        /// buttons.
        /// </summary>
        private RibbonTab _entityTab;

        private RibbonGroup _newEntityGroup;
        private RibbonGroup _actionsEntityGroup;

        private CommandBarButton _saveAndCloseEntityButton;
        private CommandBarButton _deleteEntityButton;
        private CommandBarButton _newEntityButton;

        /// <summary>
        /// Quick access controls are held as CommandBarControl rather than CommandBarButton.
        /// </summary>
        private CommandBarControl _saveQuickAccessButton;
        private CommandBarControl _printQuickAccessButton;

        #endregion

        #region Appointments Tab




        #endregion

        #endregion

        #region Constructor

        /// <summary>
        /// Takes the host control as its only dependency; no ribbon is created here, because that
        /// waits for the first read of RibbonBar.
        /// </summary>
        public RibbonBarWrapper(AxCommandBars commandBar)
		{
            // Stored first because every following statement goes through this.CommandBar.
            this.CommandBar = commandBar;

            // Each constructed wrapper adds its own handler, so two wrappers over the same host
            // would both receive each Execute event.
            this.CommandBar.Execute += new _DCommandBarsEvents_ExecuteEventHandler(CommandBar_Execute);
            // These four options turn on keyboard tips, toolbar accelerator tips, toolbar screen
            // tips and popup tooltips for the whole host, not just for the ribbon.
            this.CommandBar.Options.ShowKeyboardTips = true;
            this.CommandBar.Options.ToolBarAccelTips = true;
            this.CommandBar.Options.ToolBarScreenTips = true;
            this.CommandBar.Options.ShowPopupBarToolTips = true;
		}

        #endregion
        
        #region Utility Methods
        /// <summary>
        /// Adds a plain button to the group and returns it typed as CommandBarButton, using one id
        /// from the counter. The cast relies on group.Add returning a button object for
        /// xtpControlButton.
        /// </summary>
        private CommandBarButton addButton(RibbonGroup group, string caption)
        {
            // The two trailing nulls leave the remaining Add arguments unset.
            CommandBarButton button = (CommandBarButton)group.Add(XTPControlType.xtpControlButton, nextControlId, caption, null, null);
            // Automatic style is the only setting this helper applies after creation; the popup
            // and combo box helpers apply none.
            button.Style = XTPButtonStyle.xtpButtonAutomatic;
            return button;
        }
        /// <summary>
        /// Adds a button that opens a popup and uses one id from the counter; entries for the popup
        /// are added to the returned object.
        /// </summary>
        private CommandBarPopup addButtonPopUp(RibbonGroup group, string caption)
        {
            return (CommandBarPopup)group.Add(XTPControlType.xtpControlButtonPopup, nextControlId, caption, null, null);
        }
        /// <summary>
        /// Adds a combo box and uses one id from the counter. The caption passed in is the
        /// control's caption; items are not filled in here.
        /// </summary>
        private CommandBarComboBox addComboBox(RibbonGroup group, string caption)
        {
            return (CommandBarComboBox)group.Add(XTPControlType.xtpControlComboBox, nextControlId, caption, null, null);
        }
        #endregion
    }
}
