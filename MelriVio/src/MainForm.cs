/*
 * Hosts the main window: a ribbon built through RibbonBarWrapper over the designer's command bar,
 * and a container panel that holds one panel per area (home, orders, customers, suppliers, stock,
 * service items, other items, technicians, appointments, management). The ActivePanel property
 * brings one of these panels to the front at a time. The constructor sets licence text, builds the
 * designer controls, wraps the command bar and subscribes the handlers for every ribbon tab and
 * button event. MainForm_Load then creates only the tabs the signed-in user's role allows and
 * restores the saved order status filter. Tab clicks switch panels, load a list on its first visit
 * and retitle the window, while button clicks forward to the matching list control or open a
 * dialog or report; closing writes an audit entry, cancels background cache loads and waits for
 * each list to go idle.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Reporting;
using XtremeCommandBars;

namespace MelriVio
{
    public partial class MainForm : Form
    {
        #region Private Fields

        /// <summary>
        /// Wrapper around the designer's CommandBar. It is created in the constructor right after
        /// InitializeComponent, because CommandBar is still null before that call. Every handler
        /// below that reads or changes ribbon state, such as check marks, tab selection and the
        /// search box, goes through this field.
        /// </summary>
        private RibbonBarWrapper ribbonBar;

        #endregion
        #region Public Properties

        /// <summary>
        /// Which area panel is currently shown in containerPanel. All area panels stay inside
        /// containerPanel at the same time. Switching works by z-order rather than by hiding, so
        /// the previous panel remains underneath the new one.
        /// </summary>
        public Panel ActivePanel
        {
            get
            {
                return activePanel;
            }
            set
            {
                // Selecting the panel that is already active does nothing, so repeated clicks on
                // the same tab neither redock nor reorder the panels.
                if (value == activePanel)
                    return;

                activePanel = value;

                // A null value is stored but leaves the layout alone: no panel is docked or
                // raised, and the previous panel stays on top.
                if (value != null)
                {
                    // The designer gives each area panel a small fixed size and location. A panel
                    // only fills containerPanel once it is made active here, and it keeps
                    // Dock.Fill after that.
                    activePanel.Dock = DockStyle.Fill;
                    // BringToFront puts this panel on top of its siblings in containerPanel,
                    // covering whichever panel was active before.
                    activePanel.BringToFront();
                }
            }
        } Panel activePanel;

        #endregion
        #region Public Constructors

        /// <summary>
        /// Builds the form in a fixed order: licence text for the command bar and calendar
        /// libraries, then the designer controls, then the ribbon wrapper, then event
        /// subscriptions. The ribbon tabs and buttons themselves are created later, in
        /// MainForm_Load.
        /// </summary>
        public MainForm()
        {
            // Global settings objects of the command bar and calendar libraries. They are used
            // here only to set licence text and are not kept in any field.
            XtremeCommandBars.CommandBarsGlobalSettingsClass commandBarsGlobalSettingsClass1 = new XtremeCommandBars.CommandBarsGlobalSettingsClass();
            XtremeCalendarControl.CalendarGlobalSettingsClass calendarGlobalSettingsClass1 = new XtremeCalendarControl.CalendarGlobalSettingsClass();


            // The licence text is assigned before InitializeComponent runs, so it is already in
            // place when the designer code creates the command bar control.
            commandBarsGlobalSettingsClass1.License = "CommandBars Control Copyright (c) 2003-2009 Codejock Software" +
            "\r\n" + "PRODUCT-ID: Codejock.CommandBars.ActiveX.v13.0" + "\r\n" + "VALIDATE-CODE: YOUR-VALIDATE-CODE";
            calendarGlobalSettingsClass1.License = "Calendar Control Copyright (c) 2003-2009 Codejock Software" + "\r\n" + "PRODUCT-ID: Codejock.Calendar.ActiveX.v13.0" + "\r\n" + "VALIDATE-CODE: YOUR-VALIDATE-CODE";
            // 
            // This call is required by the Windows Form Designer.
            // 
            InitializeComponent();
            // The wrapper needs the CommandBar instance that InitializeComponent has just created.
            ribbonBar = new RibbonBarWrapper(this.CommandBar);
            // Subscribes handlers to the wrapper's events now. The tabs and buttons that raise
            // those events are created in MainForm_Load.
            wireRibbonBarEvents();
        }
        #endregion
        #region Private Event Handlers

        /// <summary>
        /// Runs once when the form loads. It sets the icon, builds the ribbon according to the
        /// signed-in user's role, aligns the order filter buttons with the saved setting and sets
        /// the window title.
        /// </summary>
        private void MainForm_Load(object sender, EventArgs e)
        {
            // Replaces the designer icon with a 16 by 16 icon taken from the resources and
            // converted by ToIcon.
            Icon = global::MelriVio.Properties.Resources.MelriVio_Logo_16x16.ToIcon(16, true);

            // Keeps the command bar above the container panel, which docks to fill the form under
            // the 145-pixel top padding.
            CommandBar.BringToFront();

            // The ribbon itself has to exist before any tab is added. The home tab is then created
            // for every user, with or without a role.
            ribbonBar.CreateRibbonBar();

            ribbonBar.CreateHomeTab();
            
            // If there is no authenticated user or no role, only the home tab is created, and all
            // role-controlled tabs are left out.
            if (Core.AuthenticatedUser != null && Core.AuthenticatedUser.Role != null)
            {
                // Each Show flag on the role adds its own tab only when it is true. The flags are
                // checked independently, so any combination of tabs can appear.
                if (Core.AuthenticatedUser.Role.ShowServiceItemsTab)
                    ribbonBar.CreateServiceItemTab();
                if (Core.AuthenticatedUser.Role.ShowCustomersTab)
                    ribbonBar.CreateCustomersTab();
                if (Core.AuthenticatedUser.Role.ShowOrdersTab)
                    ribbonBar.CreateOrdersTab();
                if (Core.AuthenticatedUser.Role.ShowAppointmentsTab)
                    ribbonBar.CreateAppointmentsTab();
                if (Core.AuthenticatedUser.Role.ShowSuppliersTab)
                    ribbonBar.CreateSuppliersTab();
                if (Core.AuthenticatedUser.Role.ShowStockTab)
                    ribbonBar.CreateStockItemsTab();
                if (Core.AuthenticatedUser.Role.ShowOtherTab)
                    ribbonBar.CreateOtherTab();
                if (Core.AuthenticatedUser.Role.ShowTechniciansTab)
                    ribbonBar.CreateTechnicianTab();
                // The management flag controls two ribbon parts: the management tab and the quick
                // labour item.
                if (Core.AuthenticatedUser.Role.ShowManagementTab)
                {
                    ribbonBar.CreateManagementTab();
                    ribbonBar.CreateQuickLabour();
                }
            }

            // The quick-access search and account buttons are shown to every user, regardless of
            // role.
            ribbonBar.SearchQuickAccessButton.Visible = true;
            ribbonBar.AccountQuickAccessButton.Visible = true;
            // The ribbon starts with the home tab selected.
            ribbonBar.HomeTab.Selected = true;

            // The frame theme is applied only after all tabs and quick-access buttons are in
            // place.
            ribbonBar.RibbonBar.EnableFrameTheme();

            // This title does not last: updateFormText at the end of Load replaces it, using the
            // company name as the tab part and adding the edition.
            Text = string.Format("{0} - {1} - {2}", Program.CurrentSite.Company.Name, Core.AuthenticatedUser.UserName, Application.ProductName);

            // The appointments cache is loaded at start-up. The other lists load the first time
            // their tab is opened.
            appointmentsUserControl1.LoadCache();
            // Restores the order status filter that clearDisplayOrdersButtons saved to user
            // settings on an earlier run.
            orderListUserControl1.StatusFilter = Properties.Settings.Default.ViewFilter;

            // With refresh set to false, only the ribbon's check marks are aligned with the
            // restored filter. The order list is not reloaded and the setting is not saved again.
            clearDisplayOrdersButtons(false);
            
            updateFormText(Program.CurrentSite.Company.Name);
        }

        /// <summary>
        /// Subscribes the tab handlers first, then the button handlers. The constructor is its only
        /// caller, so each handler is subscribed exactly once and no event fires twice.
        /// </summary>
        private void wireRibbonBarEvents()
        {
            wireRibbonBarTabEvents();
            wireRibbonBarButtonEvents();
        }
        
        /// <summary>
        /// Every tab handler follows the same pattern: make its panel active, load that list's
        /// cache if it is empty, then retitle the window.
        /// </summary>
        private void wireRibbonBarTabEvents()
        {
            ribbonBar.OrdersTabClick += new EventHandler(ribbonBar_OrdersTabClick);
            ribbonBar.CustomersTabClick += new EventHandler(ribbonBar_CustomersTabClick);
            ribbonBar.SuppliersTabClick += new EventHandler(ribbonBar_SuppliersTabClick);
            ribbonBar.ManagementTabClick += new EventHandler(ribbonBar_ManagementTabClick);
            ribbonBar.OtherTabClick += new EventHandler(ribbonBar_OtherTabClick);
            ribbonBar.ServiceItemTabClick += new EventHandler(ribbonBar_ServiceItemTabClick);
            ribbonBar.StockItemsTabClick += new EventHandler(ribbonBar_StockTabClick);
            ribbonBar.TechnicianTabClick += new EventHandler(ribbonBar_TechnicianTabClick);
            ribbonBar.HomeTabClick += new EventHandler(ribbonBar_HomeTabClick);
            ribbonBar.AppointmentsTabClick += new EventHandler(ribbonBar_AppointmentsTabClick);
        }

        /// <summary>
        /// Maps each ribbon button event to its handler. The display, find, select, go-to and
        /// refresh buttons for each list always go to that list's own control, not to whichever
        /// panel is active.
        /// </summary>
        private void wireRibbonBarButtonEvents()
        {
            ribbonBar.HomeNewInteractionButtonClick += new EventHandler(ribbonBar_HomeNewInteractionButtonClick);
            ribbonBar.NewCustomerButtonClick += new EventHandler(ribbonBar_NewCustomerButtonClick);
            ribbonBar.NewSupplierButtonClick += new EventHandler(ribbonBar_NewSupplierButtonClick);
            ribbonBar.NewServiceItemButtonClick += new EventHandler(ribbonBar_NewServiceItemButtonClick);
            ribbonBar.NewTechnicianButtonClick += new EventHandler(ribbonBar_NewTechnicianButtonClick);
            ribbonBar.NewStockItemButtonClick += new EventHandler(ribbonBar_NewStockButtonClick);
            ribbonBar.NewOtherButtonClick += new EventHandler(ribbonBar_NewOtherButtonClick);
            ribbonBar.NewAppointmentButtonClick += new EventHandler(ribbonBar_NewAppointmentButtonClick);
            ribbonBar.NewOrderButtonClick += new EventHandler(ribbonBar_NewOrderButtonClick);
            ribbonBar.NewEstimateButtonClick += new EventHandler(ribbonBar_NewEstimateButtonClick);
            ribbonBar.OpenCustomerButtonClick += new EventHandler(ribbonBar_OpenCustomerButtonClick);
            ribbonBar.OpenSupplierButtonClick += new EventHandler(ribbonBar_OpenSupplierButtonClick);
            ribbonBar.OpenServiceItemButtonClick += new EventHandler(ribbonBar_OpenServiceItemButtonClick);
            ribbonBar.OpenTechnicianButtonClick += new EventHandler(ribbonBar_OpenTechnicianButtonClick);
            ribbonBar.OpenStockItemButtonClick += new EventHandler(ribbonBar_OpenStockButtonClick);
            ribbonBar.OpenOtherButtonClick += new EventHandler(ribbonBar_OpenOtherButtonClick);
            ribbonBar.OpenOrderButtonClick += new EventHandler(ribbonBar_OpenOrderButtonClick);
            ribbonBar.DeleteCustomerButtonClick += new EventHandler(ribbonBar_DeleteCustomerButtonClick);
            ribbonBar.DeleteCustomerAppointmentButtonClick += new EventHandler(ribbonBar_DeleteCustomerAppointmentButtonClick);
            ribbonBar.DeleteOtherButtonClick += new EventHandler(ribbonBar_DeleteOtherButtonClick);
            ribbonBar.DeleteServiceItemButtonClick += new EventHandler(ribbonBar_DeleteServiceItemButtonClick);
            ribbonBar.DeleteStockItemButtonClick += new EventHandler(ribbonBar_DeleteStockItemButtonClick);
            ribbonBar.DeleteSupplierButtonClick += new EventHandler(ribbonBar_DeleteSupplierButtonClick);
            ribbonBar.DeleteTechnicianButtonClick += new EventHandler(ribbonBar_DeleteTechnicianButtonClick);
            ribbonBar.FindCustomerButtonClick += new EventHandler(ribbonBar_FindCustomerButtonClick);
            ribbonBar.FindOrderButtonClick += new EventHandler(ribbonBar_FindOrderButtonClick);
            ribbonBar.FindOtherItemButtonClick += new EventHandler(ribbonBar_FindOtherItemButtonClick);
            ribbonBar.FindServiceItemButtonClick += new EventHandler(ribbonBar_FindServiceItemButtonClick);
            ribbonBar.FindStockItemButtonClick += new EventHandler(ribbonBar_FindStockItemButtonClick);
            ribbonBar.FindSupplierButtonClick += new EventHandler(ribbonBar_FindSupplierButtonClick);
            ribbonBar.FindTechnicianButtonClick += new EventHandler(ribbonBar_FindTechnicianButtonClick);
            ribbonBar.ClearFindCustomerButtonClick += new EventHandler(ribbonBar_ClearFindCustomerButtonClick);
            ribbonBar.ClearFindOrderButtonClick += new EventHandler(ribbonBar_ClearFindOrderButtonClick);
            ribbonBar.ClearFindOtherItemButtonClick += new EventHandler(ribbonBar_ClearFindOtherItemButtonClick);
            ribbonBar.ClearFindServiceItemButtonClick += new EventHandler(ribbonBar_ClearFindServiceItemButtonClick);
            ribbonBar.ClearFindStockItemButtonClick += new EventHandler(ribbonBar_ClearFindStockItemButtonClick);
            ribbonBar.ClearFindSupplierButtonClick += new EventHandler(ribbonBar_ClearFindSupplierButtonClick);
            ribbonBar.ClearFindTechnicianButtonClick += new EventHandler(ribbonBar_ClearFindTechnicianButtonClick);
            ribbonBar.RefreshAppointmentsButtonClick += new EventHandler(ribbonBar_RefreshAppointmentsButtonClick);
            ribbonBar.RefreshCustomersButtonClick += new EventHandler(ribbonBar_RefreshCustomersButtonClick);
            ribbonBar.RefreshOrdersButtonClick += new EventHandler(ribbonBar_RefreshOrdersButtonClick);
            ribbonBar.RefreshOtherButtonClick += new EventHandler(ribbonBar_RefreshOtherButtonClick);
            ribbonBar.RefreshServiceButtonClick += new EventHandler(ribbonBar_RefreshServiceButtonClick);
            ribbonBar.RefreshStockItemsButtonClick += new EventHandler(ribbonBar_RefreshStockItemsButtonClick);
            ribbonBar.RefreshSuppliersButtonClick += new EventHandler(ribbonBar_RefreshSuppliersButtonClick);
            ribbonBar.RefreshTechniciansButtonClick += new EventHandler(ribbonBar_RefreshTechniciansButtonClick);
            // The order and estimate display buttons all set the same StatusFilter on the order
            // list. Choosing an estimate status therefore replaces any chosen order status, and
            // the other way round.
            ribbonBar.DisplayOrdersShowAllButtonClick += new EventHandler(ribbonBar_DisplayOrdersShowAllButtonClick);
            ribbonBar.DisplayOrdersShowInvoicedButtonClick += new EventHandler(ribbonBar_DisplayOrdersShowInvoicedButtonClick);
            ribbonBar.DisplayOrdersShowVoidedButtonClick += new EventHandler(ribbonBar_DisplayOrdersShowVoidedButtonClick);
            ribbonBar.DisplayOrdersShowWipButtonClick += new EventHandler(ribbonBar_DisplayOrdersShowWipButtonClick);
            ribbonBar.DisplayEstimatesShowCancelledButtonClick += new EventHandler(ribbonBar_DisplayEstimatesShowCancelledButtonClick);
            ribbonBar.DisplayEstimatesShowConvertedButtonClick += new EventHandler(ribbonBar_DisplayEstimatesShowConvertedButtonClick);
            ribbonBar.DisplayEstimatesShowOpenButtonClick += new EventHandler(ribbonBar_DisplayEstimatesShowOpenButtonClick);
            ribbonBar.DisplayCustomersShowAllButtonClick += new EventHandler(ribbonBar_DisplayCustomersShowAllButtonClick);
            ribbonBar.DisplayCustomersShowActiveButtonClick += new EventHandler(ribbonBar_DisplayCustomersShowActiveButtonClick);
            ribbonBar.DisplayCustomersShowInactiveButtonClick += new EventHandler(ribbonBar_DisplayCustomersShowInactiveButtonClick);
            ribbonBar.DisplaySuppliersShowAllButtonClick += new EventHandler(ribbonBar_DisplaySuppliersShowAllButtonClick);
            ribbonBar.DisplaySuppliersShowActiveButtonClick += new EventHandler(ribbonBar_DisplaySuppliersShowActiveButtonClick);
            ribbonBar.DisplaySuppliersShowInactiveButtonClick += new EventHandler(ribbonBar_DisplaySuppliersShowInactiveButtonClick);
            ribbonBar.DisplayServiceItemsShowAllButtonClick += new EventHandler(ribbonBar_DisplayServiceItemsShowAllButtonClick);
            ribbonBar.DisplayServiceItemsShowActiveButtonClick += new EventHandler(ribbonBar_DisplayServiceItemsShowActiveButtonClick);
            ribbonBar.DisplayServiceItemsShowInactiveButtonClick += new EventHandler(ribbonBar_DisplayServiceItemsShowInactiveButtonClick);
            ribbonBar.DisplayTechniciansShowAllButtonClick += new EventHandler(ribbonBar_DisplayTechniciansShowAllButtonClick);
            ribbonBar.DisplayTechniciansShowActiveButtonClick += new EventHandler(ribbonBar_DisplayTechniciansShowActiveButtonClick);
            ribbonBar.DisplayTechniciansShowInactiveButtonClick += new EventHandler(ribbonBar_DisplayTechniciansShowInactiveButtonClick);
            ribbonBar.DisplayOthersShowAllButtonClick += new EventHandler(ribbonBar_DisplayOthersShowAllButtonClick);
            ribbonBar.DisplayOthersShowActiveButtonClick += new EventHandler(ribbonBar_DisplayOthersShowActiveButtonClick);
            ribbonBar.DisplayOthersShowInactiveButtonClick += new EventHandler(ribbonBar_DisplayOthersShowInactiveButtonClick);
            ribbonBar.DisplayStockItemsShowAllButtonClick += new EventHandler(ribbonBar_DisplayStockItemsShowAllButtonClick);
            ribbonBar.DisplayStockItemsShowActiveButtonClick += new EventHandler(ribbonBar_DisplayStockItemsShowActiveButtonClick);
            ribbonBar.DisplayStockItemsShowInactiveButtonClick += new EventHandler(ribbonBar_DisplayStockItemsShowInactiveButtonClick);
            // Report buttons each build a report object and pass it to a new ReportForm.
            ribbonBar.CustomerListReportButtonClick += new EventHandler(ribbonBar_CustomerListReportButtonClick);
            ribbonBar.CustomerStatementReportButtonClick += new EventHandler(ribbonBar_CustomerStatementReportButtonClick);
            ribbonBar.CustomerChargesReportButtonClick += new EventHandler(ribbonBar_CustomerChargesReportButtonClick);
            ribbonBar.CustomerAgedListReportButtonClick += new EventHandler(ribbonBar_CustomerAgedListReportButtonClick);
            ribbonBar.CustomerAccountHistoryReportButtonClick += new EventHandler(ribbonBar_CustomerAccountHistoryReportButtonClick);
            ribbonBar.AllCustomerAccountStatementsReportButtonClick += new EventHandler(ribbonBar_AllCustomerAccountStatementsReportButtonClick);
            ribbonBar.SelectedCustomerAccountStatementsReportButtonClick += new EventHandler(ribbonBar_SelectedCustomerAccountStatementsReportButtonClick);
            ribbonBar.CustomerCreditReportButtonClick += new EventHandler(ribbonBar_CustomerCreditReportButtonClick);
            ribbonBar.CustomerOutstandingChargeListButtonClick += new EventHandler(ribbonBar_CustomerOutstandingChargeListButtonClick);
            ribbonBar.StockGrossMarginReportButtonClick += new EventHandler(ribbonBar_StockGrossMarginReportButtonClick);
            ribbonBar.StockLocationListReportButtonClick += new EventHandler(ribbonBar_StockLocationListReportButtonClick);
            ribbonBar.StockPriceBookReportButtonClick += new EventHandler(ribbonBar_StockPriceBookReportButtonClick);
            ribbonBar.StockSalesHistoryCategoryListReportButtonClick += new EventHandler(ribbonBar_StockSalesHistoryCategoryListReportButtonClick);
            ribbonBar.OtherListReportButtonClick += new EventHandler(ribbonBar_OtherListReportButtonClick);
            ribbonBar.ManagementReconciliationReportButtonClick += new EventHandler(ribbonBar_ManagementReconciliationReportButtonClick);
            ribbonBar.ManagementInspectionsDueReportButtonClick += new EventHandler(ribbonBar_ManagementInspectionsDueReportButtonClick);
            ribbonBar.ManagementLabourCodeListReportButtonClick += new EventHandler(ribbonBar_ManagementLabourCodeListReportButtonClick);
            ribbonBar.ManagementSalesCategoryListReportButtonClick += new EventHandler(ribbonBar_ManagementSalesCategoryListReportButtonClick);
            ribbonBar.ManagementUnresolvedAttentionItemsReportButtonClick += new EventHandler(ribbonBar_ManagementUnresolvedAttentionItemsReportButtonClick);
            ribbonBar.ManagementVoidsReportButtonClick += new EventHandler(ribbonBar_ManagementVoidsReportButtonClick);
            ribbonBar.SupplierListReportButtonClick += new EventHandler(ribbonBar_SupplierListReportButtonClick);
            // The four print buttons differ only in the PrintPreviewAction and PrintPreviewTarget
            // pair they pass to the order list.
            ribbonBar.PrintPreviewOrdersCustomerButtonClick += new EventHandler(ribbonBar_PrintPreviewOrdersCustomerButtonClick);
            ribbonBar.PrintPreviewOrdersTechnicianButtonClick += new EventHandler(ribbonBar_PrintPreviewOrdersTechnicianButtonClick);
            ribbonBar.PrintToPrinterOrdersCustomerButtonClick += new EventHandler(ribbonBar_PrintToPrinterOrdersCustomerButtonClick);
            ribbonBar.PrintToPrinterOrdersTechnicianButtonClick += new EventHandler(ribbonBar_PrintToPrinterOrdersTechnicianButtonClick);
            ribbonBar.TechnicianEfficiencyReportButtonClick += new EventHandler(ribbonBar_TechnicianEfficiencyReportButtonClick);
            ribbonBar.TechnicianListReportButtonClick += new EventHandler(ribbonBar_TechnicianListReportButtonClick);            
            ribbonBar.GoToOrderButtonClick += new EventHandler(ribbonBar_GoToOrderButtonClick);
            ribbonBar.GoToCustomerButtonClick += new EventHandler(ribbonBar_GoToCustomerButtonClick);
            ribbonBar.GoToSupplierButtonClick += new EventHandler(ribbonBar_GoToSupplierButtonClick);
            ribbonBar.GoToTechnicianButtonClick += new EventHandler(ribbonBar_GoToTechnicianButtonClick);
            ribbonBar.GoToOtherItemButtonClick += new EventHandler(ribbonBar_GoToOtherItemButtonClick);
            ribbonBar.GoToServiceItemButtonClick += new EventHandler(ribbonBar_GoToServiceItemButtonClick);
            ribbonBar.GoToStockItemButtonClick += new EventHandler(ribbonBar_GoToStockItemButtonClick);
            ribbonBar.SelectAllOrderButtonClick += new EventHandler(ribbonBar_SelectAllOrderButtonClick);
            ribbonBar.SelectInvertedOrderButtonClick += new EventHandler(ribbonBar_SelectInvertedOrderButtonClick);
            ribbonBar.SelectNoneOrderButtonClick += new EventHandler(ribbonBar_SelectNoneOrderButtonClick);
            ribbonBar.SelectAllCustomerButtonClick += new EventHandler(ribbonBar_SelectAllCustomerButtonClick);
            ribbonBar.SelectInvertedCustomerButtonClick += new EventHandler(ribbonBar_SelectInvertedCustomerButtonClick);
            ribbonBar.SelectNoneCustomerButtonClick += new EventHandler(ribbonBar_SelectNoneCustomerButtonClick);
            ribbonBar.SelectAllSupplierButtonClick += new EventHandler(ribbonBar_SelectAllSupplierButtonClick);
            ribbonBar.SelectInvertedSupplierButtonClick += new EventHandler(ribbonBar_SelectInvertedSupplierButtonClick);
            ribbonBar.SelectNoneSupplierButtonClick += new EventHandler(ribbonBar_SelectNoneSupplierButtonClick);
            ribbonBar.SelectAllServiceItemButtonClick += new EventHandler(ribbonBar_SelectAllServiceItemButtonClick);
            ribbonBar.SelectInvertedServiceItemButtonClick += new EventHandler(ribbonBar_SelectInvertedServiceItemButtonClick);
            ribbonBar.SelectNoneServiceItemButtonClick += new EventHandler(ribbonBar_SelectNoneServiceItemButtonClick);
            ribbonBar.SelectAllStockItemButtonClick += new EventHandler(ribbonBar_SelectAllStockItemButtonClick);
            ribbonBar.SelectInvertedStockItemButtonClick += new EventHandler(ribbonBar_SelectInvertedStockItemButtonClick);
            ribbonBar.SelectNoneStockItemButtonClick += new EventHandler(ribbonBar_SelectNoneStockItemButtonClick);
            ribbonBar.SelectAllOtherItemButtonClick += new EventHandler(ribbonBar_SelectAllOtherItemButtonClick);
            ribbonBar.SelectInvertedOtherItemButtonClick += new EventHandler(ribbonBar_SelectInvertedOtherItemButtonClick);
            ribbonBar.SelectNoneOtherItemButtonClick += new EventHandler(ribbonBar_SelectNoneOtherItemButtonClick);
            ribbonBar.SelectAllTechnicianButtonClick += new EventHandler(ribbonBar_SelectAllTechnicianButtonClick);
            ribbonBar.SelectInvertedTechnicianButtonClick += new EventHandler(ribbonBar_SelectInvertedTechnicianButtonClick);
            ribbonBar.SelectNoneTechnicianButtonClick += new EventHandler(ribbonBar_SelectNoneTechnicianButtonClick);
            // Management buttons each open a modal list or settings form owned by this window.
            ribbonBar.AdditionalFeeListManagementButtonClick += new EventHandler(ribbonBar_AdditionalFeeListManagementButtonClick);
            ribbonBar.CreditCardListManagementButtonClick += new EventHandler(ribbonBar_CreditCardListManagementButtonClick);
            ribbonBar.TaxProfileListManagementButtonClick += new EventHandler(ribbonBar_TaxProfileListManagementButtonClick);
            ribbonBar.SalesCategoriesManagementButtonClick += new EventHandler(ribbonBar_SalesCategoriesManagementButtonClick);
            ribbonBar.StockCategoriesManagementButtonClick += new EventHandler(ribbonBar_StockCategoriesManagementButtonClick);
            ribbonBar.CustomFieldsManagementButtonClick += new EventHandler(ribbonBar_CustomFieldsManagementButtonClick);
            ribbonBar.OptionsManagementButtonClick += new EventHandler(ribbonBar_OptionsManagementButtonClick);
            ribbonBar.LabourListManagementButtonClick += new EventHandler(ribbonBar_LabourListManagementButtonClick);
            ribbonBar.StockItemPriceChangeButtonClick += new EventHandler(ribbonBar_StockItemPriceChangeButtonClick);
            ribbonBar.LabourPriceChangeButtonClick += new EventHandler(ribbonBar_LabourPriceChangeButtonClick);
            ribbonBar.UserListManagementButtonClick += new EventHandler(ribbonBar_UserListManagementButtonClick);
            ribbonBar.RoleListManagementButtonClick += new EventHandler(ribbonBar_RoleListManagementButtonClick);
            ribbonBar.PaidOutListManagementButtonClick += new EventHandler(ribbonBar_PaidOutListManagementButtonClick);
            ribbonBar.BalanceForwardButtonClick += new EventHandler(ribbonBar_BalanceForwardButtonClick);
            ribbonBar.VoidOrderButtonClick += new EventHandler(ribbonBar_VoidOrderButtonClick);
            ribbonBar.DuplicateOrderButtonClick += new EventHandler(ribbonBar_DuplicateOrderButtonClick);
            ribbonBar.CreditOrderButtonClick += new EventHandler(ribbonBar_CreditOrderButtonClick);
            ribbonBar.AccountReceivablesPaymentButtonClick += new EventHandler(ribbonBar_AccountReceivablesPaymentButtonClick);
            ribbonBar.AccountReceivablesInterestButtonClick += new EventHandler(ribbonBar_AccountReceivablesInterestButtonClick);
            // The quick-access search button and the home search combo box both open the global
            // search form. Only the combo box runs a search before the form is shown.
            ribbonBar.SearchQuickAccessButtonClick += new EventHandler(ribbonBar_SearchQuickAccessButtonClick);
            ribbonBar.HomeSearchComboBoxClick += new EventHandler(ribbonBar_HomeSearchComboBoxClick);
            ribbonBar.PrintAppointmentsButtonClick += new EventHandler(ribbonBar_PrintAppointmentsButtonClick);
            ribbonBar.AccountQuickAccessButtonClick += new EventHandler(ribbonBar_AccountQuickAccessButtonClick);
        }

        /// <summary>
        /// Shows the technicians panel. A Cache.Count of zero is treated as "not yet loaded", so a
        /// list that loaded with no rows calls LoadCache again on every visit to the tab.
        /// </summary>
        private void ribbonBar_TechnicianTabClick(object sender, EventArgs e)
        {
            ActivePanel = techniciansPanel;

            if (technicianListUserControl1.Cache.Count == 0)
                technicianListUserControl1.LoadCache();

            // The title uses a resource string. The service item and orders tabs use
            // edition-specific and site-specific text instead.
            updateFormText(Properties.Resources.TechnicianTabText);
        }

        /// <summary>
        /// Same pattern as the technicians tab, for the stock item list.
        /// </summary>
        private void ribbonBar_StockTabClick(object sender, EventArgs e)
        {
            ActivePanel = stockPanel;

            if (stockItemListUserControl1.Cache.Count == 0)
                stockItemListUserControl1.LoadCache();

            updateFormText(Properties.Resources.StockTabText);
        }

        /// <summary>
        /// Same pattern, but the title comes from EditionWrapper, so its wording depends on the
        /// edition value for ServiceItemsTabText.
        /// </summary>
        private void ribbonBar_ServiceItemTabClick(object sender, EventArgs e)
        {
            ActivePanel = servicePanel;

            if (serviceItemListUserControl1.Cache.Count == 0)
                serviceItemListUserControl1.LoadCache();

            updateFormText(EditionWrapper.GetValue(ValueKind.ServiceItemsTabText));
        }

        /// <summary>
        /// Same pattern as the other list tabs, for the other item list.
        /// </summary>
        private void ribbonBar_OtherTabClick(object sender, EventArgs e)
        {
            ActivePanel = otherPanel;

            if (otherItemListUserControl1.Cache.Count == 0)
                otherItemListUserControl1.LoadCache();

            updateFormText(Properties.Resources.OtherTabText);
        }

        /// <summary>
        /// Switches the panel and title only. The management dashboard has no cache check here.
        /// </summary>
        private void ribbonBar_ManagementTabClick(object sender, EventArgs e)
        {
            ActivePanel = managementPanel;

            updateFormText(Properties.Resources.ManagementTabText);
        }

        private void ribbonBar_CustomersTabClick(object sender, EventArgs e)
        {
            ActivePanel = customerPanel;

            if (customerListUserControl1.Cache.Count == 0)
                customerListUserControl1.LoadCache();

            updateFormText(Properties.Resources.CustomersTabText);
        }

        /// <summary>
        /// Also has no cache check: appointmentsUserControl1 already loaded its cache in
        /// MainForm_Load.
        /// </summary>
        private void ribbonBar_AppointmentsTabClick(object sender, EventArgs e)
        {
            ActivePanel = appointmentsPanel;

            updateFormText(Properties.Resources.AppointmentsTabText);
        }

        /// <summary>
        /// Same pattern as the other list tabs, for the supplier list.
        /// </summary>
        private void ribbonBar_SuppliersTabClick(object sender, EventArgs e)
        {
            ActivePanel = supplierPanel;

            if (supplierListUserControl1.Cache.Count == 0)
                supplierListUserControl1.LoadCache();

            updateFormText(Properties.Resources.SuppliersTabText);
        }

        /// <summary>
        /// The title uses the site's OrdersText. The closing wait message for the order list uses
        /// the same text.
        /// </summary>
        private void ribbonBar_OrdersTabClick(object sender, EventArgs e)
        {
            ActivePanel = orderPanel;

            if (orderListUserControl1.Cache.Count == 0)
                orderListUserControl1.LoadCache();

            updateFormText(Program.CurrentSite.OrdersText);
        }

        /// <summary>
        /// The home title is the company name, matching the title MainForm_Load sets at start-up.
        /// </summary>
        private void ribbonBar_HomeTabClick(object sender, EventArgs e)
        {
            ActivePanel = homePanel;

            updateFormText(Program.CurrentSite.Company.Name);
        }

        /// <summary>
        /// Shows the new interaction wizard modally. The form's wait cursor stays set for as long
        /// as the wizard is open. The finally block restores the cursor even if the wizard throws.
        /// </summary>
        private void ribbonBar_HomeNewInteractionButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                NewInteractionWizardForm form = new NewInteractionWizardForm();
                form.ShowDialog();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        /// <summary>
        /// New buttons each forward to the Add method of their own list control, whichever panel is
        /// active at the time.
        /// </summary>
        private void ribbonBar_NewCustomerButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.Add();
        }

        /// <summary>
        /// New appointments are added through the appointments control.
        /// </summary>
        private void ribbonBar_NewAppointmentButtonClick(object sender, EventArgs e)
        {
            appointmentsUserControl1.Add();
        }

        private void ribbonBar_NewServiceItemButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.Add();
        }

        private void ribbonBar_NewSupplierButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.Add();
        }

        private void ribbonBar_NewOtherButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.Add();
        }

        private void ribbonBar_NewStockButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.Add();
        }

        private void ribbonBar_NewTechnicianButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.Add();
        }

        private void ribbonBar_NewStockItemButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.Add();
        }

        /// <summary>
        /// Routes by the active panel. On the orders panel, the order list adds the estimate; from
        /// any other panel, the home control does.
        /// </summary>
        private void ribbonBar_NewEstimateButtonClick(object sender, EventArgs e)
        {
            if (ActivePanel.Equals(orderPanel))
                orderListUserControl1.AddEstimate();
            else
                homeUserControl1.AddEstimate();
        }

        /// <summary>
        /// Same routing as new estimates: the order list's Add on the orders panel, otherwise the
        /// home control's AddOrder.
        /// </summary>
        private void ribbonBar_NewOrderButtonClick(object sender, EventArgs e)
        {
            if (ActivePanel.Equals(orderPanel))
                orderListUserControl1.Add();
            else
                homeUserControl1.AddOrder();
        }

        /// <summary>
        /// Open buttons call Edit on their list control, and that control decides which record is
        /// opened.
        /// </summary>
        private void ribbonBar_OpenCustomerButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.Edit();
        }

        private void ribbonBar_OpenServiceItemButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.Edit();
        }

        private void ribbonBar_OpenSupplierButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.Edit();
        }

        private void ribbonBar_OpenOtherButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.Edit();
        }

        private void ribbonBar_OpenStockButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.Edit();
        }

        private void ribbonBar_OpenTechnicianButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.Edit();
        }

        /// <summary>
        /// Opens the order through the order list control, not through the home control.
        /// </summary>
        private void ribbonBar_OpenOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.Edit();
        }

        /// <summary>
        /// Delete buttons forward to Delete on their list control, which handles any confirmation
        /// and the removal.
        /// </summary>
        private void ribbonBar_DeleteCustomerButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.Delete();
        }

        /// <summary>
        /// This button acts on the appointments control.
        /// </summary>
        private void ribbonBar_DeleteCustomerAppointmentButtonClick(object sender, EventArgs e)
        {
            appointmentsUserControl1.Delete();
        }

        private void ribbonBar_DeleteTechnicianButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.Delete();
        }

        private void ribbonBar_DeleteSupplierButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.Delete();
        }

        private void ribbonBar_DeleteStockItemButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.Delete();
        }

        private void ribbonBar_DeleteServiceItemButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.Delete();
        }

        private void ribbonBar_DeleteOtherButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.Delete();
        }

        private void ribbonBar_DeleteOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.Delete();
        }

        /// <summary>
        /// Opens FindForm filled in with the list's current search text. Only when the user clicks
        /// OK is the new text stored and the list refreshed, so Cancel leaves both unchanged.
        /// </summary>
        private void ribbonBar_FindSupplierButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = supplierListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                supplierListUserControl1.FindString = findForm.FindString;
                supplierListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Same flow as the supplier find, for stock items.
        /// </summary>
        private void ribbonBar_FindStockItemButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = stockItemListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                stockItemListUserControl1.FindString = findForm.FindString;
                stockItemListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Same flow as the supplier find, for service items.
        /// </summary>
        private void ribbonBar_FindServiceItemButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = serviceItemListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                serviceItemListUserControl1.FindString = findForm.FindString;
                serviceItemListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Same flow as the supplier find, for other items.
        /// </summary>
        private void ribbonBar_FindOtherItemButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = otherItemListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                otherItemListUserControl1.FindString = findForm.FindString;
                otherItemListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Same flow as the supplier find. The order list keeps its own search text, separate from
        /// every other list.
        /// </summary>
        private void ribbonBar_FindOrderButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = orderListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                orderListUserControl1.FindString = findForm.FindString;
                orderListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Same flow as the supplier find, for customers.
        /// </summary>
        private void ribbonBar_FindCustomerButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = customerListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                customerListUserControl1.FindString = findForm.FindString;
                customerListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Same flow as the supplier find, for technicians.
        /// </summary>
        private void ribbonBar_FindTechnicianButtonClick(object sender, EventArgs e)
        {
            var findForm = new FindForm { FindString = technicianListUserControl1.FindString };

            if (findForm.ShowDialog() == DialogResult.OK)
            {
                technicianListUserControl1.FindString = findForm.FindString;
                technicianListUserControl1.RefreshCache(true);
            }
        }

        /// <summary>
        /// Returns early when there is no search text (null, empty or whitespace), so clearing a
        /// list that has no search causes no reload. Otherwise the text is set to an empty string,
        /// not to null, before the list refreshes.
        /// </summary>
        private void ribbonBar_ClearFindSupplierButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(supplierListUserControl1.FindString))
                return;
            supplierListUserControl1.FindString = string.Empty;
            supplierListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same early return and reset as the supplier clear, for stock items.
        /// </summary>
        private void ribbonBar_ClearFindStockItemButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(stockItemListUserControl1.FindString))
                return;
            stockItemListUserControl1.FindString = string.Empty;
            stockItemListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same early return and reset as the supplier clear, for service items.
        /// </summary>
        private void ribbonBar_ClearFindServiceItemButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(serviceItemListUserControl1.FindString))
                return;
            serviceItemListUserControl1.FindString = string.Empty;
            serviceItemListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same early return and reset as the supplier clear, for other items.
        /// </summary>
        private void ribbonBar_ClearFindOtherItemButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(otherItemListUserControl1.FindString))
                return;
            otherItemListUserControl1.FindString = string.Empty;
            otherItemListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same early return and reset as the supplier clear, for orders.
        /// </summary>
        private void ribbonBar_ClearFindOrderButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(orderListUserControl1.FindString))
                return;
            orderListUserControl1.FindString = string.Empty;
            orderListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same early return and reset as the supplier clear, for customers.
        /// </summary>
        private void ribbonBar_ClearFindCustomerButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(customerListUserControl1.FindString))
                return;
            customerListUserControl1.FindString = string.Empty;
            customerListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same early return and reset as the supplier clear, for technicians.
        /// </summary>
        private void ribbonBar_ClearFindTechnicianButtonClick(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(technicianListUserControl1.FindString))
                return;
            technicianListUserControl1.FindString = string.Empty;
            technicianListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Orders are located by their number as text. A blank or whitespace entry does nothing,
        /// even after OK.
        /// </summary>
        private void ribbonBar_GoToOrderButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (string.IsNullOrWhiteSpace(goToForm.Number))
                    return;
                orderListUserControl1.GoTo(goToForm.Number);
            }
        }

        /// <summary>
        /// Customers are located by numeric Id. A negative Id is ignored, while zero is passed on
        /// to GoTo.
        /// </summary>
        private void ribbonBar_GoToCustomerButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (goToForm.Id < 0)
                    return;
                customerListUserControl1.GoTo(goToForm.Id);
            }
        }

        /// <summary>
        /// Same Id check as the customer go-to: negative values are ignored.
        /// </summary>
        private void ribbonBar_GoToSupplierButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (goToForm.Id < 0)
                    return;
                supplierListUserControl1.GoTo(goToForm.Id);
            }
        }

        /// <summary>
        /// Same Id check as the customer go-to, for technicians.
        /// </summary>
        private void ribbonBar_GoToTechnicianButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (goToForm.Id < 0)
                    return;
                technicianListUserControl1.GoTo(goToForm.Id);
            }
        }

        /// <summary>
        /// Same Id check as the customer go-to, for other items.
        /// </summary>
        private void ribbonBar_GoToOtherItemButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (goToForm.Id < 0)
                    return;
                otherItemListUserControl1.GoTo(goToForm.Id);
            }
        }

        /// <summary>
        /// Same Id check as the customer go-to, for service items.
        /// </summary>
        private void ribbonBar_GoToServiceItemButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (goToForm.Id < 0)
                    return;
                serviceItemListUserControl1.GoTo(goToForm.Id);
            }
        }

        /// <summary>
        /// Same Id check as the customer go-to, for stock items.
        /// </summary>
        private void ribbonBar_GoToStockItemButtonClick(object sender, EventArgs e)
        {
            var goToForm = new GoToForm();

            if (goToForm.ShowDialog() == DialogResult.OK)
            {
                if (goToForm.Id < 0)
                    return;
                stockItemListUserControl1.GoTo(goToForm.Id);
            }
        }

        /// <summary>
        /// Select buttons call ClearSelection, InvertSelection or SelectAll on their list control.
        /// Each list keeps its own selection.
        /// </summary>
        private void ribbonBar_SelectNoneOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.SelectAll();
        }

        /// <summary>
        /// The customer selection also decides which customers get new orders, estimates or service
        /// items in the requested-event handlers below.
        /// </summary>
        private void ribbonBar_SelectNoneCustomerButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedCustomerButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllCustomerButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.SelectAll();
        }

        private void ribbonBar_SelectNoneSupplierButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedSupplierButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllSupplierButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.SelectAll();
        }

        /// <summary>
        /// The service item selection also decides which items get new orders or estimates in the
        /// requested-event handlers below.
        /// </summary>
        private void ribbonBar_SelectNoneServiceItemButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedServiceItemButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllServiceItemButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.SelectAll();
        }

        private void ribbonBar_SelectNoneStockItemButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedStockItemButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllStockItemButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.SelectAll();
        }

        private void ribbonBar_SelectNoneOtherItemButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedOtherItemButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllOtherItemButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.SelectAll();
        }

        private void ribbonBar_SelectNoneTechnicianButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.ClearSelection();
        }

        private void ribbonBar_SelectInvertedTechnicianButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.InvertSelection();
        }

        private void ribbonBar_SelectAllTechnicianButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.SelectAll();
        }

        /// <summary>
        /// Refresh buttons call RefreshCache(true) on their own list, even when that list's tab is
        /// not the active one.
        /// </summary>
        private void ribbonBar_RefreshTechniciansButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.RefreshCache(true);
        }

        private void ribbonBar_RefreshSuppliersButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.RefreshCache(true);
        }

        private void ribbonBar_RefreshStockItemsButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.RefreshCache(true);
        }

        private void ribbonBar_RefreshServiceButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.RefreshCache(true);
        }

        private void ribbonBar_RefreshOtherButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.RefreshCache(false);
        }

        private void ribbonBar_RefreshOrdersButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.RefreshCache(true);
        }

        private void ribbonBar_RefreshCustomersButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Refreshes the appointments cache that MainForm_Load loaded at start-up.
        /// </summary>
        private void ribbonBar_RefreshAppointmentsButtonClick(object sender, EventArgs e)
        {
            appointmentsUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Makes the seven order and estimate display buttons mirror
        /// orderListUserControl1.StatusFilter. Each button is checked only when the filter equals
        /// its status, so at most one shows as checked; after the Voided button sets Void, only
        /// DisplayOrdersShowVoidedButton is checked. With refresh set to true, the method also
        /// reloads the list and saves the filter, which MainForm_Load restores on the next start.
        /// </summary>
        private void clearDisplayOrdersButtons(bool refresh)
        {
            ribbonBar.DisplayOrdersShowWipButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.WIP;
            ribbonBar.DisplayOrdersShowVoidedButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.Void;
            ribbonBar.DisplayOrdersShowInvoicedButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.Invoiced;
            ribbonBar.DisplayOrdersShowAllButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.All;

            ribbonBar.DisplayEstimatesShowCancelledButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.Cancelled;
            ribbonBar.DisplayEstimatesShowConvertedButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.Converted;
            ribbonBar.DisplayEstimatesShowOpenButton.Checked = orderListUserControl1.StatusFilter == ViewOrderStatus.Open;

            // MainForm_Load passes false because the order list has not been loaded at that point.
            // The display buttons pass true.
            if (refresh)
            {
                orderListUserControl1.RefreshCache(true);
                Properties.Settings.Default.ViewFilter = orderListUserControl1.StatusFilter;
                // Save writes the user settings straight away, so the chosen filter is stored as
                // soon as it is picked, not only when the application exits.
                Properties.Settings.Default.Save();
            }
        }

        /// <summary>
        /// Unchecks all three customer display buttons, then reloads the customer list. Callers set
        /// ActiveFilter before calling this and check the chosen button afterwards, so the reload
        /// comes after the filter change and the final check mark is not undone.
        /// </summary>
        private void clearCustomersActiveFilterButtons()
        {
            ribbonBar.DisplayCustomersShowActiveButton.Checked = false;
            ribbonBar.DisplayCustomersShowAllButton.Checked = false;
            ribbonBar.DisplayCustomersShowInactiveButton.Checked = false;
            customerListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same as the customer version, for the supplier buttons and list.
        /// </summary>
        private void clearSuppliersActiveFilterButtons()
        {
            ribbonBar.DisplaySuppliersShowActiveButton.Checked = false;
            ribbonBar.DisplaySuppliersShowAllButton.Checked = false;
            ribbonBar.DisplaySuppliersShowInactiveButton.Checked = false;
            supplierListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same as the customer version, for the service item buttons and list.
        /// </summary>
        private void clearServiceItemsActiveFilterButtons()
        {
            ribbonBar.DisplayServiceItemsShowActiveButton.Checked = false;
            ribbonBar.DisplayServiceItemsShowAllButton.Checked = false;
            ribbonBar.DisplayServiceItemsShowInactiveButton.Checked = false;
            serviceItemListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same as the customer version, for the technician buttons and list.
        /// </summary>
        private void clearTechniciansActiveFilterButtons()
        {
            ribbonBar.DisplayTechniciansShowActiveButton.Checked = false;
            ribbonBar.DisplayTechniciansShowAllButton.Checked = false;
            ribbonBar.DisplayTechniciansShowInactiveButton.Checked = false;
            technicianListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same as the customer version, for the other item buttons and list. Note that it reloads
        /// with true.
        /// </summary>
        private void clearOthersActiveFilterButtons()
        {
            ribbonBar.DisplayOthersShowActiveButton.Checked = false;
            ribbonBar.DisplayOthersShowAllButton.Checked = false;
            ribbonBar.DisplayOthersShowInactiveButton.Checked = false;
            otherItemListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Same as the customer version, for the stock item buttons and list.
        /// </summary>
        private void clearStockItemsActiveFilterButtons()
        {
            ribbonBar.DisplayStockItemsShowActiveButton.Checked = false;
            ribbonBar.DisplayStockItemsShowAllButton.Checked = false;
            ribbonBar.DisplayStockItemsShowInactiveButton.Checked = false;
            stockItemListUserControl1.RefreshCache(true);
        }

        /// <summary>
        /// Sets the order list filter to WIP. clearDisplayOrdersButtons(true) then rechecks the
        /// buttons, reloads the list and saves the choice.
        /// </summary>
        private void ribbonBar_DisplayOrdersShowWipButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.WIP;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Same as WIP, with the Void status.
        /// </summary>
        private void ribbonBar_DisplayOrdersShowVoidedButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.Void;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Same as WIP, with the Invoiced status.
        /// </summary>
        private void ribbonBar_DisplayOrdersShowInvoicedButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.Invoiced;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Same as WIP, with the All status, which is also the designer's starting value for the
        /// order list.
        /// </summary>
        private void ribbonBar_DisplayOrdersShowAllButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.All;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Estimate statuses set the same StatusFilter as the order statuses, so choosing Open
        /// clears any order status check mark.
        /// </summary>
        private void ribbonBar_DisplayEstimatesShowOpenButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.Open;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Same as Open, with the Converted status.
        /// </summary>
        private void ribbonBar_DisplayEstimatesShowConvertedButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.Converted;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Same as Open, with the Cancelled status.
        /// </summary>
        private void ribbonBar_DisplayEstimatesShowCancelledButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.StatusFilter = ViewOrderStatus.Cancelled;
            clearDisplayOrdersButtons(true);
        }

        /// <summary>
        /// Three steps in a fixed order: set the filter, uncheck all three buttons and reload, then
        /// check this button. If the button were checked before the clear, the clear would uncheck
        /// it again.
        /// </summary>
        private void ribbonBar_DisplayCustomersShowInactiveButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.ActiveFilter = ActiveFilter.Inactive;
            clearCustomersActiveFilterButtons();
            ribbonBar.DisplayCustomersShowInactiveButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the inactive button, with the Active filter.
        /// </summary>
        private void ribbonBar_DisplayCustomersShowActiveButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.ActiveFilter = ActiveFilter.Active;
            clearCustomersActiveFilterButtons();
            ribbonBar.DisplayCustomersShowActiveButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the inactive button, with the All filter.
        /// </summary>
        private void ribbonBar_DisplayCustomersShowAllButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.ActiveFilter = ActiveFilter.All;
            clearCustomersActiveFilterButtons();
            ribbonBar.DisplayCustomersShowAllButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the customer buttons, for suppliers.
        /// </summary>
        private void ribbonBar_DisplaySuppliersShowInactiveButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.ActiveFilter = ActiveFilter.Inactive;
            clearSuppliersActiveFilterButtons();
            ribbonBar.DisplaySuppliersShowInactiveButton.Checked = true;
        }

        private void ribbonBar_DisplaySuppliersShowActiveButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.ActiveFilter = ActiveFilter.Active;
            clearSuppliersActiveFilterButtons();
            ribbonBar.DisplaySuppliersShowActiveButton.Checked = true;
        }

        private void ribbonBar_DisplaySuppliersShowAllButtonClick(object sender, EventArgs e)
        {
            supplierListUserControl1.ActiveFilter = ActiveFilter.All;
            clearSuppliersActiveFilterButtons();
            ribbonBar.DisplaySuppliersShowAllButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the customer buttons, for service items.
        /// </summary>
        private void ribbonBar_DisplayServiceItemsShowInactiveButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.ActiveFilter = ActiveFilter.Inactive;
            clearServiceItemsActiveFilterButtons();
            ribbonBar.DisplayServiceItemsShowInactiveButton.Checked = true;
        }

        private void ribbonBar_DisplayServiceItemsShowActiveButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.ActiveFilter = ActiveFilter.Active;
            clearServiceItemsActiveFilterButtons();
            ribbonBar.DisplayServiceItemsShowActiveButton.Checked = true;
        }

        private void ribbonBar_DisplayServiceItemsShowAllButtonClick(object sender, EventArgs e)
        {
            serviceItemListUserControl1.ActiveFilter = ActiveFilter.All;
            clearServiceItemsActiveFilterButtons();
            ribbonBar.DisplayServiceItemsShowAllButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the customer buttons, for technicians.
        /// </summary>
        private void ribbonBar_DisplayTechniciansShowInactiveButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.ActiveFilter = ActiveFilter.Inactive;
            clearTechniciansActiveFilterButtons();
            ribbonBar.DisplayTechniciansShowInactiveButton.Checked = true;
        }

        private void ribbonBar_DisplayTechniciansShowActiveButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.ActiveFilter = ActiveFilter.Active;
            clearTechniciansActiveFilterButtons();
            ribbonBar.DisplayTechniciansShowActiveButton.Checked = true;
        }

        private void ribbonBar_DisplayTechniciansShowAllButtonClick(object sender, EventArgs e)
        {
            technicianListUserControl1.ActiveFilter = ActiveFilter.All;
            clearTechniciansActiveFilterButtons();
            ribbonBar.DisplayTechniciansShowAllButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the customer buttons, for other items.
        /// </summary>
        private void ribbonBar_DisplayOthersShowInactiveButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.ActiveFilter = ActiveFilter.Inactive;
            clearOthersActiveFilterButtons();
            ribbonBar.DisplayOthersShowInactiveButton.Checked = true;
        }

        private void ribbonBar_DisplayOthersShowActiveButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.ActiveFilter = ActiveFilter.Active;
            clearOthersActiveFilterButtons();
            ribbonBar.DisplayOthersShowActiveButton.Checked = true;
        }

        private void ribbonBar_DisplayOthersShowAllButtonClick(object sender, EventArgs e)
        {
            otherItemListUserControl1.ActiveFilter = ActiveFilter.All;
            clearOthersActiveFilterButtons();
            ribbonBar.DisplayOthersShowAllButton.Checked = true;
        }

        /// <summary>
        /// Same three steps as the customer buttons, for stock items.
        /// </summary>
        private void ribbonBar_DisplayStockItemsShowInactiveButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.ActiveFilter = ActiveFilter.Inactive;
            clearStockItemsActiveFilterButtons();
            ribbonBar.DisplayStockItemsShowInactiveButton.Checked = true;
        }
       
        private void ribbonBar_DisplayStockItemsShowActiveButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.ActiveFilter = ActiveFilter.Active;
            clearStockItemsActiveFilterButtons();
            ribbonBar.DisplayStockItemsShowActiveButton.Checked = true;
        }
        
        private void ribbonBar_DisplayStockItemsShowAllButtonClick(object sender, EventArgs e)
        {
            stockItemListUserControl1.ActiveFilter = ActiveFilter.All;
            clearStockItemsActiveFilterButtons();
            ribbonBar.DisplayStockItemsShowAllButton.Checked = true;
        }
        
        /// <summary>
        /// Report handlers share one shape: set the wait cursor, build a report object with the
        /// connection string from settings, the current site Id and the site's SendToPrinter
        /// setting, then call ShowReport on a new ReportForm. The finally block restores the cursor
        /// even when building or showing the report throws.
        /// </summary>
        private void ribbonBar_CustomerListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Customer.List
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Uses the same customer List report as the list button, with SendStatement set to true.
        /// </summary>
        private void ribbonBar_CustomerStatementReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Customer.List
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SendStatement = true,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Uses the same customer List report again, with AllowCharge set to true.
        /// </summary>
        private void ribbonBar_CustomerChargesReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Customer.List
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter,
                    AllowCharge = true
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Aged account list report, with the same three settings as the other reports.
        /// </summary>
        private void ribbonBar_CustomerAgedListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Customer.AccountAgedList
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// The account history reports come from the customer list control, which decides which
        /// customers are covered.
        /// </summary>
        private void ribbonBar_CustomerAccountHistoryReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                customerListUserControl1.ShowAccountHistoryReports();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Passes true to produce statements for all customers. The selected-customers button
        /// passes false.
        /// </summary>
        private void ribbonBar_AllCustomerAccountStatementsReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                customerListUserControl1.ShowAccountStatementReports(true);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_SelectedCustomerAccountStatementsReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                customerListUserControl1.ShowAccountStatementReports(false);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Customer credit report, built the same way as the customer list report.
        /// </summary>
        private void ribbonBar_CustomerCreditReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Customer.Credit
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Outstanding charged invoice report, built the same way as the other reports.
        /// </summary>
        private void ribbonBar_CustomerOutstandingChargeListButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Customer.OutstandingChargedInvoice()
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Supplier list report, built the same way as the customer list report.
        /// </summary>
        private void ribbonBar_SupplierListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Supplier.List
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Stock price book report, built the same way as the other reports.
        /// </summary>
        private void ribbonBar_StockPriceBookReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Stock.PriceBook
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_StockLocationListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Stock.LocationList
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_StockGrossMarginReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Stock.GrossMargin
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Voids report for the management tab, built the same way as the other reports.
        /// </summary>
        private void ribbonBar_ManagementVoidsReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Management.Void
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_ManagementUnresolvedAttentionItemsReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Management.UnresolvedAttentionItems()
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_ManagementSalesCategoryListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Management.CategoryList
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_ManagementLabourCodeListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Management.LabourCode
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_ManagementInspectionsDueReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Management.InspectionsDue
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_ManagementReconciliationReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                // The reconciliation report gets two extra settings after it is built.
                var report = new MelriVio.Reporting.CoreReports.Management.Reconciliation
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                // EmailSubject takes the report's own Name. It is set after construction because
                // an object initializer cannot refer to the object it is building.
                report.EmailSubject = report.Name;
                // The file name is a fixed prefix plus the current local date in yyyy-MM-dd form,
                // so reports made on the same day share one name.
                report.Filename = string.Format("ReconciliationReport-{0}", DateTime.Now.ToString("yyyy-MM-dd"));
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        /// <summary>
        /// Sales history by category report for stock, built the same way as the other reports.
        /// </summary>
        private void ribbonBar_StockSalesHistoryCategoryListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Stock.SalesHistoryCategory
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        private void ribbonBar_LabourCodeListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Management.LabourCode
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        /// <summary>
        /// Other item list report, built the same way as the other reports.
        /// </summary>
        private void ribbonBar_OtherListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Other.OtherList
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Signals busy state through Hourglass.Enabled rather than the form cursor, and turns it
        /// off again in finally.
        /// </summary>
        private void ribbonBar_PrintToPrinterOrdersTechnicianButtonClick(object sender, EventArgs e)
        {
            try
            {
                Hourglass.Enabled = true;
                orderListUserControl1.PrintPreview(PrintPreviewAction.Print, PrintPreviewTarget.Technician);
            }
            finally
            {
                Hourglass.Enabled = false;
            }
        }

        /// <summary>
        /// Sends customer copies straight to the printer. The technician variants pass
        /// PrintPreviewTarget.Technician, and the preview variants pass PrintPreviewAction.Preview.
        /// </summary>
        private void ribbonBar_PrintToPrinterOrdersCustomerButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                orderListUserControl1.PrintPreview(PrintPreviewAction.Print, PrintPreviewTarget.Customer);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Technician preview, with the wait cursor restored in finally.
        /// </summary>
        private void ribbonBar_PrintPreviewOrdersTechnicianButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                orderListUserControl1.PrintPreview(PrintPreviewAction.Preview, PrintPreviewTarget.Technician);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Here the busy state is limited by a using block around a new Hourglass, which is
        /// disposed when PrintPreview returns or throws.
        /// </summary>
        private void ribbonBar_PrintPreviewOrdersCustomerButtonClick(object sender, EventArgs e)
        {
            using (new Hourglass())
                orderListUserControl1.PrintPreview(PrintPreviewAction.Preview, PrintPreviewTarget.Customer);
        }
        
        /// <summary>
        /// Technician efficiency report, built the same way as the other reports.
        /// </summary>
        private void ribbonBar_TechnicianEfficiencyReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Technician.Efficiency
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_TechnicianListReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;

                var report = new MelriVio.Reporting.CoreReports.Technician.TechnicianList
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter
                };
                new ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Management list forms open modally with this window as owner. They stay above it and
        /// block it until they are closed, and the wait cursor lasts for that whole time.
        /// </summary>
        private void ribbonBar_SalesCategoriesManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new SalesCategoryListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Same modal pattern, for stock categories.
        /// </summary>
        private void ribbonBar_StockCategoriesManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new StockCategoryListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_AdditionalFeeListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new AdditionalFeeListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        private void ribbonBar_CreditCardListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new CreditCardListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        /// <summary>
        /// Same modal pattern, for custom field management.
        /// </summary>
        private void ribbonBar_CustomFieldsManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new CustomFieldManagerForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        /// <summary>
        /// Same modal pattern, for the options form.
        /// </summary>
        private void ribbonBar_OptionsManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new OptionsForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void ribbonBar_LabourListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new LabourItemsForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        private void ribbonBar_TaxProfileListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new TaxProfileListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Same modal pattern, for user management.
        /// </summary>
        private void ribbonBar_UserListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new UserListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Same modal pattern, for role management.
        /// </summary>
        private void ribbonBar_RoleListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new RoleListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        private void ribbonBar_PaidOutListManagementButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new PaidOutListForm();
                form.ShowDialog(this);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Void, Duplicate and Credit act on the order list control whichever panel is active, and
        /// that control decides which orders are affected.
        /// </summary>
        private void ribbonBar_VoidOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.Void();
        }

        private void ribbonBar_DuplicateOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.Duplicate();
        }

        private void ribbonBar_CreditOrderButtonClick(object sender, EventArgs e)
        {
            orderListUserControl1.Credit();
        }

        /// <summary>
        /// Payments are taken through the customer list control.
        /// </summary>
        private void ribbonBar_AccountReceivablesPaymentButtonClick(object sender, EventArgs e)
        {
            customerListUserControl1.DisplayPayment();
        }

        /// <summary>
        /// Opens the interest form modally with this window as owner, without a wait cursor.
        /// </summary>
        private void ribbonBar_AccountReceivablesInterestButtonClick(object sender, EventArgs e)
        {
            new InterestForm().ShowDialog(this);
        }

        /// <summary>
        /// Opens the labour price change form modally with this window as owner.
        /// </summary>
        private void ribbonBar_LabourPriceChangeButtonClick(object sender, EventArgs e)
        {
            new LabourPriceChangeForm().ShowDialog(this);
        }

        private void ribbonBar_StockItemPriceChangeButtonClick(object sender, EventArgs e)
        {
            new StockItemPriceChangeForm().ShowDialog(this);
        }

        /// <summary>
        /// Opens the balance forward form modally with this window as owner.
        /// </summary>
        private void ribbonBar_BalanceForwardButtonClick(object sender, EventArgs e)
        {
            new BalanceForwardForm().ShowDialog(this);
        }

        /// <summary>
        /// Runs when the home search box is used. When the box has non-blank text and FindItem
        /// returns zero or less, the text is added as an item. The global search then runs with the
        /// box's text.
        /// </summary>
        private void ribbonBar_HomeSearchComboBoxClick(object sender, EventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(ribbonBar.HomeSearchComboBox.Text))
                if (ribbonBar.HomeSearchComboBox.FindItem(ribbonBar.HomeSearchComboBox.Text) <= 0)
                    ribbonBar.HomeSearchComboBox.AddItem(ribbonBar.HomeSearchComboBox.Text);

            try
            {
                Cursor = Cursors.WaitCursor;
                // Disabling the box and calling DoEvents lets the wait cursor and the disabled
                // state be drawn before the search holds the UI thread, and stops the box from
                // being used again in the meantime.
                ribbonBar.HomeSearchComboBox.Enabled = false;
                Application.DoEvents();

                var form = new GlobalSearchForm();
                // Search runs before ShowDialog, so the dialog opens with its results already
                // filled in.
                form.Search(ribbonBar.HomeSearchComboBox.Text);
                form.ShowDialog();
            }
            finally
            {
                Cursor = Cursors.Default;
                // The box is re-enabled in finally, so an exception from the search or the dialog
                // does not leave it disabled.
                ribbonBar.HomeSearchComboBox.Enabled = true;
            }
        }

        /// <summary>
        /// The quick-access button opens the same global search form, but runs no search before
        /// showing it.
        /// </summary>
        private void ribbonBar_SearchQuickAccessButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var form = new GlobalSearchForm();
                form.ShowDialog();
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }
        
        /// <summary>
        /// Printing appointments is handled entirely by the appointments control.
        /// </summary>
        private void ribbonBar_PrintAppointmentsButtonClick(object sender, EventArgs e)
        {
            appointmentsUserControl1.Print();
        }

        /// <summary>
        /// Opens the password change form for the signed-in user's Id. The form is not owned by
        /// this window.
        /// </summary>
        private void ribbonBar_AccountQuickAccessButtonClick(object sender, EventArgs e)
        {
            var form = new ChangePasswordForm();
            form.Id = Core.AuthenticatedUserId;
            form.ShowDialog();
        }

        /// <summary>
        /// Opens one modeless order form per selected customer, each set up as a new estimate. With
        /// no selection, nothing opens. CustomerId is set before AddEstimate, so the new estimate
        /// starts with that customer.
        /// </summary>
        private void customerListUserControl1_NewEstimateRequested(object sender, EventArgs e)
        {
            foreach (int customerId in customerListUserControl1.SelectedIds)
            {
                OrderForm orderForm = new OrderForm();
                orderForm.CustomerId = customerId;
                orderForm.AddEstimate();
                orderForm.Show();
            }
        }

        /// <summary>
        /// Same as the estimate request, but each form starts a new order through Add.
        /// </summary>
        private void customerListUserControl1_NewOrderRequested(object sender, EventArgs e)
        {
            foreach (int customerId in customerListUserControl1.SelectedIds)
            {
                OrderForm orderForm = new OrderForm();
                orderForm.CustomerId = customerId;
                orderForm.Add();
                orderForm.Show();
            }
        }

        /// <summary>
        /// Opens one modeless service item form per selected customer, with CustomerId set before
        /// Add.
        /// </summary>
        private void customerListUserControl1_NewServiceItemRequested(object sender, EventArgs e)
        {
            foreach (int customerId in customerListUserControl1.SelectedIds)
            {
                ServiceItemForm serviceItemForm = new ServiceItemForm();
                serviceItemForm.CustomerId = customerId;
                serviceItemForm.Add();
                serviceItemForm.Show();
            }
        }

        /// <summary>
        /// Opens one new order form per selected service item, with ServiceItemId set before Add.
        /// With no selection, nothing opens.
        /// </summary>
        private void serviceItemListUserControl1_NewOrderRequested(object sender, EventArgs e)
        {
            foreach (int serviceItemId in serviceItemListUserControl1.SelectedIds)
            {
                OrderForm orderForm = new OrderForm();
                orderForm.ServiceItemId = serviceItemId;
                orderForm.Add();
                orderForm.Show();
            }
        }

        /// <summary>
        /// Same as the service item order request, but each form starts an estimate.
        /// </summary>
        private void serviceItemListUserControl1_NewEstimateRequested(object sender, EventArgs e)
        {
            foreach (int serviceItemId in serviceItemListUserControl1.SelectedIds)
            {
                OrderForm orderForm = new OrderForm();
                orderForm.ServiceItemId = serviceItemId;
                orderForm.AddEstimate();
                orderForm.Show();
            }
        }
        #endregion

        /// <summary>
        /// Runs on every close request and never sets Cancel, so the form always closes once this
        /// handler returns.
        /// </summary>
        private void MainForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The logout audit entry is written first and outside the try, so an exception from
            // AuditLog.Write is not caught by the catch below.
            AuditLog.Write(System.Diagnostics.EventLogEntryType.SuccessAudit,
                            AuditTaskCategory.LoggingOut,
                            typeof(MelriVio.Data.User).Name,
                            Core.AuthenticatedUserId
                         );
            
            try
            {
                // Shown modeless and owned by this form, so it stays above the main window while
                // the waits below run.
                var statusMessageForm = new StatusMessageForm { Text = "Closing" };
                statusMessageForm.Show(this);
                
                // All eight list controls are asked to cancel before any waiting starts, so their
                // loads can stop at the same time instead of one after another.
                orderListUserControl1.CancelLoadCache();
                customerListUserControl1.CancelLoadCache();
                appointmentsUserControl1.CancelLoadCache();
                supplierListUserControl1.CancelLoadCache();
                stockItemListUserControl1.CancelLoadCache();
                serviceItemListUserControl1.CancelLoadCache();
                technicianListUserControl1.CancelLoadCache();
                otherItemListUserControl1.CancelLoadCache();
                
                // Each wait sets its message only when that control is busy, then pumps messages
                // until it is idle. There is no time limit. The order is orders, customers,
                // appointments, suppliers, stock, service items, other items, technicians.
                if (orderListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Program.CurrentSite.OrdersText);
                // DoEvents keeps the status form painting and lets queued messages be processed
                // while the order list finishes.
                while (orderListUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Same wait for the customer list, with the customers tab text in the message.
                if (customerListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Properties.Resources.CustomersTabText);
                while (customerListUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Same wait for the appointments control.
                if (appointmentsUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Properties.Resources.AppointmentsTabText);
                while (appointmentsUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Same wait for the supplier list.
                if (supplierListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Properties.Resources.SuppliersTabText);
                while (supplierListUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Same wait for the stock item list.
                if (stockItemListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Properties.Resources.StockTabText);
                while (stockItemListUserControl1.IsBusy)
                    Application.DoEvents();

                // Same wait for the service item list, using the edition's tab text as in the tab
                // click handler.
                if (serviceItemListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", EditionWrapper.GetValue(ValueKind.ServiceItemsTabText));
                while (serviceItemListUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Same wait for the other item list.
                if (otherItemListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Properties.Resources.OtherTabText);
                while (otherItemListUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Same wait for the technician list, the last one waited on.
                if (technicianListUserControl1.IsBusy)
                    statusMessageForm.Status = string.Format("Waiting for {0}...", Properties.Resources.TechnicianTabText);
                while (technicianListUserControl1.IsBusy)
                    Application.DoEvents();
                
                // Reached only when no step above throws. Any exception is swallowed by the empty
                // catch; the status form is owned by this form, so it closes when its owner does.
                statusMessageForm.Close();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Selects the appointments tab on the ribbon, then narrows the appointments view to the
        /// start and end dates picked on the home control.
        /// </summary>
        private void homeUserControl1_DateSelected(object sender, DateRangeEventArgs e)
        {
            ribbonBar.AppointmentsTab.Selected = true;
            appointmentsUserControl1.SetDateRange(e.Start, e.End);
        }

        /// <summary>
        /// Attaches the appointments control to the home control's date picker. A sender that is
        /// not an AxDatePicker is ignored.
        /// </summary>
        private void homeUserControl1_RequestAttachToCalendar(object sender, EventArgs e)
        {
            AxXtremeCalendarControl.AxDatePicker axDatePicker = sender as AxXtremeCalendarControl.AxDatePicker;
            if (axDatePicker == null)
                return;
            
            appointmentsUserControl1.AttachToCalendar(axDatePicker);
        }

        /// <summary>
        /// Builds the title from the tab name, the user name, the product name and the edition, so
        /// a tab name T gives "T - user - product edition". It reads Core.AuthenticatedUser
        /// directly, so it depends on a user being signed in.
        /// </summary>
        private void updateFormText(string tabName)
        {
            Text = string.Format("{0} - {1} - {2} {3}", 
                tabName, 
                Core.AuthenticatedUser.UserName, 
                Application.ProductName, 
                Core.Licence.ProduceEdition);
        }
    }
}
