/*
 * Enables ribbon buttons according to the signed-in user's role, and sends command-bar execute
 * events to per-button handlers. CommandBar_Execute sorts each event by control type: buttons go
 * to fireButtonClick, combo boxes to fireComboBoxClick, and popups to fireTabClick.
 * fireButtonClick passes the control to a series of group dispatchers, and each dispatcher tests
 * it against stored button fields with matchButtonClick. fireTabClick clears every key binding and
 * then rebinds Ctrl+S plus the shortcuts of the selected tab, so keys such as Ctrl+N or F5 reach a
 * different button on each tab. The Create methods only switch controls on and never off.
 */
using static MelriVio.Core;
using XtremeCommandBars;
using _DCommandBarsEvents_ExecuteEvent = AxXtremeCommandBars._DCommandBarsEvents_ExecuteEvent;

namespace MelriVio
{
    public partial class RibbonBarWrapper
    {
        /// <summary>
        /// Open, display, refresh, report and find buttons are enabled for every role. Only New and
        /// Delete depend on the OtherItemsCanCreate and OtherItemsCanDelete flags. Nothing here
        /// sets Enabled to false, so a button that was already enabled stays enabled even when the
        /// current role's flag is false.
        /// </summary>
        public void CreateOtherTab()
        {
            if (AuthenticatedUser.Role.OtherItemsCanCreate)
                NewOtherButton.Enabled = true;
            OpenOtherButton.Enabled = true;
            if (AuthenticatedUser.Role.OtherItemsCanDelete)
                DeleteOtherButton.Enabled = true;
            DisplayOthersShowAllButton.Enabled = true;
            DisplayOthersShowActiveButton.Enabled = true;
            DisplayOthersShowInactiveButton.Enabled = true;
            // Show-active is the filter checked at setup. The show-all and show-inactive buttons
            // have their Checked state left as it was, not cleared.
            DisplayOthersShowActiveButton.Checked = true;
            RefreshOtherButton.Enabled = true;
            OtherListReportButton.Enabled = true;
            FindOtherItemButton.Enabled = true;
            GoToOtherItemButton.Enabled = true;
            SelectOtherItemButton.Enabled = true;
            ClearFindOtherItemButton.Enabled = true;
        }

        /// <summary>
        /// Follows the same layout as the Other tab. The difference is that the list and efficiency
        /// reports also depend on role flags, whereas the Other tab enables its list report for
        /// every role.
        /// </summary>
        public void CreateTechnicianTab()
        {
            if (AuthenticatedUser.Role.TechniciansCanCreate)
                NewTechnicianButton.Enabled = true;
            OpenTechnicianButton.Enabled = true;
            if (AuthenticatedUser.Role.TechniciansCanDelete)
                DeleteTechnicianButton.Enabled = true;
            DisplayTechniciansShowAllButton.Enabled = true;
            DisplayTechniciansShowActiveButton.Enabled = true;
            DisplayTechniciansShowInactiveButton.Enabled = true;
            // As on the Other tab, the active filter is the one checked at setup, and the other
            // two filters keep their previous Checked state.
            DisplayTechniciansShowActiveButton.Checked = true;
            RefreshTechniciansButton.Enabled = true;
            if (AuthenticatedUser.Role.TechniciansShowListReport)
                TechnicianListReportButton.Enabled = true;
            if (AuthenticatedUser.Role.TechniciansShowEfficiencyReport)
                TechnicianEfficiencyReportButton.Enabled = true;
            FindTechnicianButton.Enabled = true;
            GoToTechnicianButton.Enabled = true;
            SelectTechnicianButton.Enabled = true;
            ClearFindTechnicianButton.Enabled = true;
        }

        /// <summary>
        /// Each management button has its own role check, and none is enabled unconditionally. A
        /// role with every flag false therefore leaves all of these buttons in whatever state they
        /// had before the call.
        /// </summary>
        public void CreateManagementTab()
        {
            if (AuthenticatedUser.Role.ManagementShowOptions)
                OptionsManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowCustomFields)
                CustomFieldsManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowLabourPriceChange)
                LabourPriceChangeButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowStockPriceChange)
                StockItemPriceChangeButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementCanSetBalanceForward)
                BalanceForwardButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowAdditionalFees)
                AdditionalFeeListManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowCreditCards)
                CreditCardListManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowLabourItems)
                LabourListManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowSalesCategories)
                SalesCategoriesManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowStockCategories)
                StockCategoriesManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowTaxProfiles)
                TaxProfileListManagementButton.Enabled = true;
            // The paid-out list is the one button here that is not governed by a Management flag.
            // Either PaidOutsCanDelete or PaidOutsCanEdit is enough, so a role that can only edit
            // paid-outs still gets the list.
            if (AuthenticatedUser.Role.PaidOutsCanDelete || AuthenticatedUser.Role.PaidOutsCanEdit)
                PaidOutListManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowUsers)
                UserListManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowRoles)
                RoleListManagementButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowReconciliationReport)
                ManagementReconciliationReportButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowInspectionsDueReport)
                ManagementInspectionsDueReportButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowLabourCodeListReport)
                ManagementLabourCodeListReportButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowSalesCategoryListReport)
                ManagementSalesCategoryListReportButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowUnresolvedAttentionItemsReport)
                ManagementUnresolvedAttentionItemsReportButton.Enabled = true;
            if (AuthenticatedUser.Role.ManagementShowVoidsReport)
                ManagementVoidsReportButton.Enabled = true;
        }

        /// <summary>
        /// No role check applies here. New, Save and Close, and Delete are enabled for every user.
        /// </summary>
        public void CreateEntityTab()
        {
            NewEntityButton.Enabled = true;
            SaveAndCloseEntityButton.Enabled = true;
            DeleteEntityButton.Enabled = true;
        }

        public void CreateQuickSave()
        {
            // The quick-access save button is also the target of the Ctrl+S binding that
            // fireTabClick re-adds on every tab change.
            SaveQuickAccessButton.Enabled = true;
        }

        public void CreateQuickPrint()
        {
            PrintQuickAccessButton.Enabled = true;
        }

        /// <summary>
        /// Uses the same ManagementShowLabourItems flag as the labour list button in
        /// CreateManagementTab. When both methods run, the two buttons are therefore enabled
        /// together or not touched at all.
        /// </summary>
        public void CreateQuickLabour()
        {
            if (AuthenticatedUser.Role.ManagementShowLabourItems)
                LabourQuickAccessButton.Enabled = true;
        }

        /// <summary>
        /// Loads icons and then builds the orb, and does nothing else. Tab buttons are enabled
        /// separately through the public Create methods above.
        /// </summary>
        public void CreateRibbonBar()
        {
            loadIcons();
            CreateOrb();
        }

        /// <summary>
        /// Dispatch depends only on control type. A control of any type other than button, combo
        /// box or popup falls through the switch with no action. A popup event is treated as a tab
        /// change, which is what triggers the shortcut rebinding.
        /// </summary>
        void CommandBar_Execute(object sender, _DCommandBarsEvents_ExecuteEvent e)
        {
            CommandBarControl control = e.control;
            switch (control.Type)
            {
            case XTPControlType.xtpControlButton:
                fireButtonClick(control);
                break;
            case XTPControlType.xtpControlComboBox:
                fireComboBoxClick(control);
                break;
            case XTPControlType.xtpControlPopup:
                fireTabClick();
                break;
            }
        }

        /// <summary>
        /// Binds the key to the control's Id rather than to the object. A null button is skipped,
        /// which lets fireTabClick pass fields for buttons that were never assigned without
        /// checking each one itself.
        /// </summary>
        public void AddShortcut(CommandBarControl button, string shortCut)
        {
            if (button == null)
                return;
            CommandBar.KeyBindings.AddShortcut(button.Id, shortCut);
        }

        /// <summary>
        /// Does the same as the CommandBarControl overload, so fields typed as CommandBarButton can
        /// be passed without a cast.
        /// </summary>
        public void AddShortcut(CommandBarButton button, string shortCut)
        {
            if (button == null)
                return;
            CommandBar.KeyBindings.AddShortcut(button.Id, shortCut);
        }

        void fireTabClick()
        {
            // The previous tab's bindings have to be removed first because the tabs reuse the same
            // keys. Without this, Ctrl+N would stay bound to the last tab's new button as well as
            // the current one. Ctrl+S is re-added right away because it belongs to the
            // quick-access bar and applies on every tab.
            CommandBar.KeyBindings.DeleteAll();
            if (_saveQuickAccessButton != null)
                AddShortcut(_saveQuickAccessButton, "Ctrl+S");

            // Because this is an else-if chain, only the first tab in this order that reports
            // Selected is handled. Each test checks the backing field for null before reading
            // Selected, so a tab that was never assigned is skipped. The management tab gets no
            // shortcut other than Ctrl+S.
            if (_ordersTab != null && OrdersTab.Selected)
            {
                OnOrdersTabClick();
                AddShortcut(_newEstimateButton, "Ctrl+N");
                // Orders is the only list tab bound to Ctrl+Shift+N as well as Ctrl+N, one for a
                // new estimate and one for a new order. It has no Del binding.
                AddShortcut(_newOrderButton, "Ctrl+Shift+N");
                AddShortcut(_openOrderButton, "Ctrl+O");
                AddShortcut(_findOrderButton, "Ctrl+F");
                AddShortcut(_selectAllOrderButton, "Ctrl+A");
                AddShortcut(_goToOrderButton, "Ctrl+G");
                AddShortcut(_refreshOrdersButton, "F5");
            }
            else if (_customersTab != null && CustomersTab.Selected)
            {
                OnCustomersTabClick();
                AddShortcut(_newCustomerButton, "Ctrl+N");
                AddShortcut(_openCustomerButton, "Ctrl+O");
                AddShortcut(_findCustomerButton, "Ctrl+F");
                AddShortcut(_selectAllCustomerButton, "Ctrl+A");
                AddShortcut(_goToCustomerButton, "Ctrl+G");
                AddShortcut(_refreshCustomersButton, "F5");
                AddShortcut(_deleteCustomerButton, "Del");
            }
            else if (_appointmentsTab != null && AppointmentsTab.Selected)
            {
                OnAppointmentsTabClick();
                // The appointments tab binds only New, Refresh and Del. It has no open, find,
                // go-to or select-all shortcut.
                AddShortcut(_newAppointmentButton, "Ctrl+N");
                AddShortcut(_refreshAppointmentsButton, "F5");
                AddShortcut(_deleteCustomerAppointmentButton, "Del");
            }
            else if (_suppliersTab != null && SuppliersTab.Selected)
            {
                OnSuppliersTabClick();
                AddShortcut(_newSupplierButton, "Ctrl+N");
                AddShortcut(_openSupplierButton, "Ctrl+O");
                AddShortcut(_findSupplierButton, "Ctrl+F");
                AddShortcut(_selectAllSupplierButton, "Ctrl+A");
                AddShortcut(_goToSupplierButton, "Ctrl+G");
                AddShortcut(_refreshSuppliersButton, "F5");
                AddShortcut(_deleteSupplierButton, "Del");
            }
            else if (_stockItemsTab != null && StockItemsTab.Selected)
            {
                OnStockItemsTabClick();
                AddShortcut(_newStockItemButton, "Ctrl+N");
                AddShortcut(_openStockItemButton, "Ctrl+O");
                AddShortcut(_findStockItemButton, "Ctrl+F");
                AddShortcut(_selectAllStockItemButton, "Ctrl+A");
                AddShortcut(_goToStockItemButton, "Ctrl+G");
                AddShortcut(_refreshStockItemsButton, "F5");
                AddShortcut(_deleteStockItemButton, "Del");
            }
            else if (_serviceItemTab != null && ServiceItemTab.Selected)
            {
                OnServiceItemTabClick();
                AddShortcut(_newServiceItemButton, "Ctrl+N");
                AddShortcut(_openServiceItemButton, "Ctrl+O");
                AddShortcut(_findServiceItemButton, "Ctrl+F");
                AddShortcut(_selectAllServiceItemButton, "Ctrl+A");
                AddShortcut(_goToServiceItemButton, "Ctrl+G");
                AddShortcut(_refreshServiceButton, "F5");
                AddShortcut(_deleteServiceItemButton, "Del");
            }
            else if (_otherTab != null && OtherTab.Selected)
            {
                OnOtherTabClick();
                AddShortcut(_newOtherButton, "Ctrl+N");
                AddShortcut(_openOtherButton, "Ctrl+O");
                AddShortcut(_findOtherItemButton, "Ctrl+F");
                AddShortcut(_selectAllOtherItemButton, "Ctrl+A");
                AddShortcut(_goToOtherItemButton, "Ctrl+G");
                AddShortcut(_refreshOtherButton, "F5");
                AddShortcut(_deleteOtherButton, "Del");
            }
            else if (_technicianTab != null && TechnicianTab.Selected)
            {
                OnTechnicianTabClick();
                AddShortcut(_newTechnicianButton, "Ctrl+N");
                AddShortcut(_openTechnicianButton, "Ctrl+O");
                AddShortcut(_findTechnicianButton, "Ctrl+F");
                AddShortcut(_selectAllTechnicianButton, "Ctrl+A");
                AddShortcut(_goToTechnicianButton, "Ctrl+G");
                AddShortcut(_refreshTechniciansButton, "F5");
                AddShortcut(_deleteTechnicianButton, "Del");
            }
            else if (_managementTab != null && ManagementTab.Selected)
                OnManagementTabClick();
            else if (_entityTab != null && EntityTab.Selected)
            {
                // The entity tab binds its shortcut before calling its handler, which is the
                // reverse of the order used by the other tabs.
                AddShortcut(_saveAndCloseEntityButton, "Ctrl+Shift+S");
                OnEntityTabClick();
            }
            else if (_homeTab != null && HomeTab.Selected)
            {
                OnHomeTabClick();
                // On the home tab, F2 starts a new interaction. Ctrl+N and Ctrl+Shift+N mirror the
                // orders tab but point at the home copies of the new estimate and new order
                // buttons.
                AddShortcut(_homeNewInteractionButton, "F2");
                AddShortcut(_homeNewEstimateButton, "Ctrl+N");
                AddShortcut(_homeNewOrderButton, "Ctrl+Shift+N");
            }
        }

        /// <summary>
        /// Returns true only when the handler actually ran, and the dispatchers use that result to
        /// stop their chains. A control matches either as the same object or by an equal Id. For
        /// example, an event control with Id 120 and a stored button with Id 120 match even when
        /// Equals is false.
        /// </summary>
        bool matchButtonClick(CommandBarControl control, CommandBarControl button, System.Action matchMethod)
        {
            if (button == null)
                return false;
            if (control == null)
                return false;
            if (!control.Equals(button) && control.Id != button.Id)
                return false;
            // The handler is checked only after the control has matched. A matching button with a
            // null handler returns false, so the caller's chain carries on to later buttons.
            if (matchMethod == null)
                return false;
            matchMethod();
            return true;
        }

        /// <summary>
        /// Uses the same logic as the CommandBarControl overload; only the type of the button
        /// parameter differs, so CommandBarButton fields bind without a cast.
        /// </summary>
        bool matchButtonClick(CommandBarControl control, CommandBarButton button, System.Action matchMethod)
        {
            if (button == null)
                return false;
            if (control == null)
                return false;
            if (!control.Equals(button) && control.Id != button.Id)
                return false;
            if (matchMethod == null)
                return false;
            matchMethod();
            return true;
        }

        /// <summary>
        /// Uses the same logic again, this time for fields typed as CommandBarComboBox.
        /// </summary>
        bool matchButtonClick(CommandBarControl control, CommandBarComboBox button, System.Action matchMethod)
        {
            if (button == null)
                return false;
            if (control == null)
                return false;
            if (!control.Equals(button) && control.Id != button.Id)
                return false;
            if (matchMethod == null)
                return false;
            matchMethod();
            return true;
        }

        /// <summary>
        /// Every group dispatcher is called in turn, whatever the earlier ones did; a return inside
        /// one group only ends that group. A control that matches buttons in two groups therefore
        /// fires both handlers.
        /// </summary>
        void fireButtonClick(CommandBarControl control)
        {
            fireNewButtonsClick(control);
            fireOpenButtonsClick(control);
            fireDeleteButtonsClick(control);
            fireDisplayButtonsClick(control);
            fireFindButtonsClick(control);
            fireReportsButtonsClick(control);
            fireSaveButtonsClick(control);
            fireManagementButtonsClick(control);
            fireActionButtonsClick(control);

            // These three appointment buttons are compared with Equals only, without the Id
            // fallback in matchButtonClick. Each one is tested independently rather than stopping
            // at the first match.
            if (_AppointmentPrivateButton != null && control.Equals(AppointmentPrivateButton))
                OnAppointmentPrivateButtonClick();
            if (_AppointmentHighImportanceButton != null && control.Equals(AppointmentHighImportanceButton))
                OnAppointmentHighImportanceButtonClick();
            if (_AppointmentLowImportanceButton != null && control.Equals(AppointmentLowImportanceButton))
                OnAppointmentLowImportanceButtonClick();
        }

        void fireNewButtonsClick(CommandBarControl control)
        {
            // Buttons come in pairs, one on the entity's own tab and one on the home tab, and both
            // members of a pair run the same handler. The first match returns, so if two stored
            // buttons shared an Id, only the earlier one in this list would fire.
            if (matchButtonClick(control, _newAppointmentButton, OnNewAppointmentButtonClick))
                return;
            if (matchButtonClick(control, _homeNewAppointmentButton, OnNewAppointmentButtonClick))
                return;
            if (matchButtonClick(control, _newCustomerButton, OnNewCustomerButtonClick))
                return;
            if (matchButtonClick(control, _homeNewCustomerButton, OnNewCustomerButtonClick))
                return;
            if (matchButtonClick(control, _newServiceItemButton, OnNewServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _homeNewServiceItemButton, OnNewServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _newEstimateButton, OnNewEstimateButtonClick))
                return;
            if (matchButtonClick(control, _homeNewEstimateButton, OnNewEstimateButtonClick))
                return;
            if (matchButtonClick(control, _newOrderButton, OnNewOrderButtonClick))
                return;
            if (matchButtonClick(control, _homeNewOrderButton, OnNewOrderButtonClick))
                return;
            if (matchButtonClick(control, _newOtherButton, OnNewOtherButtonClick))
                return;
            if (matchButtonClick(control, _homeNewOtherItemButton, OnNewOtherButtonClick))
                return;
            if (matchButtonClick(control, _newStockItemButton, OnNewStockItemButtonClick))
                return;
            if (matchButtonClick(control, _homeNewStockItemButton, OnNewStockItemButtonClick))
                return;
            if (matchButtonClick(control, _newSupplierButton, OnNewSupplierButtonClick))
                return;
            if (matchButtonClick(control, _homeNewSupplierButton, OnNewSupplierButtonClick))
                return;
            if (matchButtonClick(control, _newTechnicianButton, OnNewTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _homeNewTechnicianButton, OnNewTechnicianButtonClick))
                return;
            // A null _newEntityButton simply makes this check fail, and the interaction check
            // below is still tried.
            if (matchButtonClick(control, _newEntityButton, OnNewEntityButtonClick))
                return;
            // The home interaction button has no counterpart on another tab and runs its own
            // handler. It is also the button fireTabClick binds to F2.
            if (matchButtonClick(control, _homeNewInteractionButton, OnHomeNewInteractionButtonClick))
                return;
        }

        /// <summary>
        /// Each open button maps to exactly one handler. There are no home-tab copies here and no
        /// appointment entry.
        /// </summary>
        void fireOpenButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _openCustomerButton, OnOpenCustomerButtonClick))
                return;
            if (matchButtonClick(control, _openOrderButton, OnOpenOrderButtonClick))
                return;
            if (matchButtonClick(control, _openOtherButton, OnOpenOtherButtonClick))
                return;
            if (matchButtonClick(control, _openServiceItemButton, OnOpenServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _openStockItemButton, OnOpenStockItemButtonClick))
                return;
            if (matchButtonClick(control, _openSupplierButton, OnOpenSupplierButtonClick))
                return;
            if (matchButtonClick(control, _openTechnicianButton, OnOpenTechnicianButtonClick))
                return;
        }

        /// <summary>
        /// Covers the same seven buttons that fireTabClick binds to Del, including the customer
        /// appointment delete used on the appointments tab.
        /// </summary>
        void fireDeleteButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _deleteCustomerButton, OnDeleteCustomerButtonClick))
                return;
            if (matchButtonClick(control, _deleteOtherButton, OnDeleteOtherButtonClick))
                return;
            if (matchButtonClick(control, _deleteServiceItemButton, OnDeleteServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _deleteStockItemButton, OnDeleteStockItemButtonClick))
                return;
            if (matchButtonClick(control, _deleteSupplierButton, OnDeleteSupplierButtonClick))
                return;
            if (matchButtonClick(control, _deleteTechnicianButton, OnDeleteTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _deleteCustomerAppointmentButton, OnDeleteCustomerAppointmentButtonClick))
                return;
        }

        /// <summary>
        /// Seven entities each contribute six buttons in the same order: find, go to, select all,
        /// select none, select inverted and clear find. Each button has its own handler. Several of
        /// these are the targets of the Ctrl+F, Ctrl+G and Ctrl+A bindings set in fireTabClick.
        /// </summary>
        void fireFindButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _findOrderButton, OnFindOrderButtonClick))
                return;
            if (matchButtonClick(control, _goToOrderButton, OnGoToOrderButtonClick))
                return;
            if (matchButtonClick(control, _selectAllOrderButton, OnSelectAllOrderButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneOrderButton, OnSelectNoneOrderButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedOrderButton, OnSelectInvertedOrderButtonClick))
                return;
            if (matchButtonClick(control, _clearFindOrderButton, OnClearFindOrderButtonClick))
                return;
            if (matchButtonClick(control, _findCustomerButton, OnFindCustomerButtonClick))
                return;
            if (matchButtonClick(control, _goToCustomerButton, OnGoToCustomerButtonClick))
                return;
            if (matchButtonClick(control, _selectAllCustomerButton, OnSelectAllCustomerButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneCustomerButton, OnSelectNoneCustomerButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedCustomerButton, OnSelectInvertedCustomerButtonClick))
                return;
            if (matchButtonClick(control, _clearFindCustomerButton, OnClearFindCustomerButtonClick))
                return;
            if (matchButtonClick(control, _findSupplierButton, OnFindSupplierButtonClick))
                return;
            if (matchButtonClick(control, _goToSupplierButton, OnGoToSupplierButtonClick))
                return;
            if (matchButtonClick(control, _selectAllSupplierButton, OnSelectAllSupplierButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneSupplierButton, OnSelectNoneSupplierButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedSupplierButton, OnSelectInvertedSupplierButtonClick))
                return;
            if (matchButtonClick(control, _clearFindSupplierButton, OnClearFindSupplierButtonClick))
                return;
            if (matchButtonClick(control, _findServiceItemButton, OnFindServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _goToServiceItemButton, OnGoToServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _selectAllServiceItemButton, OnSelectAllServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneServiceItemButton, OnSelectNoneServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedServiceItemButton, OnSelectInvertedServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _clearFindServiceItemButton, OnClearFindServiceItemButtonClick))
                return;
            if (matchButtonClick(control, _findStockItemButton, OnFindStockItemButtonClick))
                return;
            if (matchButtonClick(control, _goToStockItemButton, OnGoToStockItemButtonClick))
                return;
            if (matchButtonClick(control, _selectAllStockItemButton, OnSelectAllStockItemButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneStockItemButton, OnSelectNoneStockItemButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedStockItemButton, OnSelectInvertedStockItemButtonClick))
                return;
            if (matchButtonClick(control, _clearFindStockItemButton, OnClearFindStockItemButtonClick))
                return;
            if (matchButtonClick(control, _findOtherItemButton, OnFindOtherItemButtonClick))
                return;
            if (matchButtonClick(control, _goToOtherItemButton, OnGoToOtherItemButtonClick))
                return;
            if (matchButtonClick(control, _selectAllOtherItemButton, OnSelectAllOtherItemButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneOtherItemButton, OnSelectNoneOtherItemButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedOtherItemButton, OnSelectInvertedOtherItemButtonClick))
                return;
            if (matchButtonClick(control, _clearFindOtherItemButton, OnClearFindOtherItemButtonClick))
                return;
            if (matchButtonClick(control, _findTechnicianButton, OnFindTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _goToTechnicianButton, OnGoToTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _selectAllTechnicianButton, OnSelectAllTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _selectNoneTechnicianButton, OnSelectNoneTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _selectInvertedTechnicianButton, OnSelectInvertedTechnicianButtonClick))
                return;
            if (matchButtonClick(control, _clearFindTechnicianButton, OnClearFindTechnicianButtonClick))
                return;
            // The quick-access search button comes last, so it is reached only when none of the 42
            // entity buttons above matched.
            if (matchButtonClick(control, _searchQuickAccessButton, OnSearchQuickAccessButtonClick))
                return;
        }
    }
}
