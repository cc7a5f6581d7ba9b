/*
 * Sends a clicked ribbon control to the handler for its group. Each method walks a fixed list of
 * (control field, handler) pairs through matchButtonClick and stops at the first call that returns
 * true. If no call returns true, the method ends without doing anything. The methods keep no state
 * of their own. They only read the control fields, so those fields must be assigned before clicks
 * arrive here. To wire up a new button, add a line to the right method and leave the existing
 * pairs alone.
 */
using XtremeCommandBars;

namespace MelriVio
{
    public partial class RibbonBarWrapper
    {
        #region Methods

        /// <summary>
        /// Handles the view-filter and refresh buttons. Each line passes the clicked control, one
        /// button field and that button's handler to matchButtonClick. A true result ends the
        /// method, so at most one handler in this list is chosen per call. When nothing matches,
        /// the method returns quietly, and the click is ignored here.
        /// </summary>
        private void fireDisplayButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _displayEstimatesShowConvertedButton, OnDisplayEstimatesShowConvertedButtonClick)) return;
            if (matchButtonClick(control, _displayEstimatesShowCancelledButton, OnDisplayEstimatesShowCancelledButtonClick)) return;
            if (matchButtonClick(control, _displayEstimatesShowOpenButton, OnDisplayEstimatesShowOpenButtonClick)) return;
            // The order filters come in a set of four (all, invoiced, voided, WIP), where the
            // estimate filters before them come in a set of three. Both sets sit in one list, so a
            // new filter only needs its own line.
            if (matchButtonClick(control, _displayOrdersShowAllButton, OnDisplayOrdersShowAllButtonClick)) return;
            if (matchButtonClick(control, _displayOrdersShowInvoicedButton, OnDisplayOrdersShowInvoicedButtonClick)) return;
            if (matchButtonClick(control, _displayOrdersShowVoidedButton, OnDisplayOrdersShowVoidedButtonClick)) return;
            if (matchButtonClick(control, _displayOrdersShowWipButton, OnDisplayOrdersShowWipButtonClick)) return;
            // The refresh buttons sit in the middle of the display list. Each one is paired with
            // its own refresh handler, so moving a line only changes the order in which pairs are
            // tried, not which handler a button reaches.
            if (matchButtonClick(control, _refreshOrdersButton, OnRefreshOrdersButtonClick)) return;
            if (matchButtonClick(control, _refreshCustomersButton, OnRefreshCustomersButtonClick)) return;
            if (matchButtonClick(control, _refreshAppointmentsButton, OnRefreshAppointmentsButtonClick)) return;
            if (matchButtonClick(control, _refreshOtherButton, OnRefreshOtherButtonClick)) return;
            if (matchButtonClick(control, _refreshServiceButton, OnRefreshServiceButtonClick)) return;
            if (matchButtonClick(control, _refreshStockItemsButton, OnRefreshStockItemsButtonClick)) return;
            if (matchButtonClick(control, _refreshSuppliersButton, OnRefreshSuppliersButtonClick)) return;
            if (matchButtonClick(control, _refreshTechniciansButton, OnRefreshTechniciansButtonClick)) return;
            // From here on, each entity type (customers, suppliers, stock items, service items,
            // others, technicians) has a triple of show-all, show-active and show-inactive
            // buttons. Each button maps to its own handler.
            if (matchButtonClick(control, _displayCustomersShowAllButton, OnDisplayCustomersShowAllButtonClick)) return;
            if (matchButtonClick(control, _displayCustomersShowActiveButton, OnDisplayCustomersShowActiveButtonClick)) return;
            if (matchButtonClick(control, _displayCustomersShowInactiveButton, OnDisplayCustomersShowInactiveButtonClick)) return;
            if (matchButtonClick(control, _displaySuppliersShowAllButton, OnDisplaySuppliersShowAllButtonClick)) return;
            if (matchButtonClick(control, _displaySuppliersShowActiveButton, OnDisplaySuppliersShowActiveButtonClick)) return;
            if (matchButtonClick(control, _displaySuppliersShowInactiveButton, OnDisplaySuppliersShowInactiveButtonClick)) return;
            if (matchButtonClick(control, _displayStockItemsShowAllButton, OnDisplayStockItemsShowAllButtonClick)) return;
            if (matchButtonClick(control, _displayStockItemsShowActiveButton, OnDisplayStockItemsShowActiveButtonClick)) return;
            if (matchButtonClick(control, _displayStockItemsShowInactiveButton, OnDisplayStockItemsShowInactiveButtonClick)) return;
            if (matchButtonClick(control, _displayServiceItemsShowAllButton, OnDisplayServiceItemsShowAllButtonClick)) return;
            if (matchButtonClick(control, _displayServiceItemsShowActiveButton, OnDisplayServiceItemsShowActiveButtonClick)) return;
            if (matchButtonClick(control, _displayServiceItemsShowInactiveButton, OnDisplayServiceItemsShowInactiveButtonClick)) return;
            if (matchButtonClick(control, _displayOthersShowAllButton, OnDisplayOthersShowAllButtonClick)) return;
            if (matchButtonClick(control, _displayOthersShowActiveButton, OnDisplayOthersShowActiveButtonClick)) return;
            if (matchButtonClick(control, _displayOthersShowInactiveButton, OnDisplayOthersShowInactiveButtonClick)) return;
            if (matchButtonClick(control, _displayTechniciansShowAllButton, OnDisplayTechniciansShowAllButtonClick)) return;
            if (matchButtonClick(control, _displayTechniciansShowActiveButton, OnDisplayTechniciansShowActiveButtonClick)) return;
            // This is the last pair. A control that matched none of the lines above leaves this
            // method with no handler called.
            if (matchButtonClick(control, _displayTechniciansShowInactiveButton, OnDisplayTechniciansShowInactiveButtonClick)) return;
        }

        /// <summary>
        /// Routes report buttons in the same first-match way. Every report button field here is
        /// paired with the handler of the same name, so a report with no line here gets no handler
        /// from this method.
        /// </summary>
        private void fireReportsButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _customerListReportButton, OnCustomerListReportButtonClick)) return;
            if (matchButtonClick(control, _customerStatementReportButton, OnCustomerStatementReportButtonClick)) return;
            if (matchButtonClick(control, _customerChargesReportButton, OnCustomerChargesReportButtonClick)) return;
            if (matchButtonClick(control, _customerAgedListReportButton, OnCustomerAgedListReportButtonClick)) return;
            if (matchButtonClick(control, _customerAccountHistoryReportButton, OnCustomerAccountHistoryReportButtonClick)) return;
            if (matchButtonClick(control, _allCustomerAccountStatementsReportButton, OnAllCustomerAccountStatementsReportButtonClick)) return;
            if (matchButtonClick(control, _selectedCustomerAccountStatementsReportButton, OnSelectedCustomerAccountStatementsReportButtonClick)) return;
            if (matchButtonClick(control, _customerCreditReportButton, OnCustomerCreditReportButtonClick)) return;
            if (matchButtonClick(control, _customerOutstandingChargeListButton, OnCustomerOutstandingChargeListButtonClick)) return;
            if (matchButtonClick(control, _stockSalesHistoryCategoryListReportButton, OnStockSalesHistoryCategoryListReportButtonClick)) return;
            if (matchButtonClick(control, _stockSalesHistoryReportButton, OnStockSalesHistoryReportButtonClick)) return;
            if (matchButtonClick(control, _stockGrossMarginReportButton, OnStockGrossMarginReportButtonClick)) return;
            if (matchButtonClick(control, _stockLocationListReportButton, OnStockLocationListReportButtonClick)) return;
            if (matchButtonClick(control, _stockPriceBookReportButton, OnStockPriceBookReportButtonClick)) return;
            if (matchButtonClick(control, _technicianEfficiencyReportButton, OnTechnicianEfficiencyReportButtonClick)) return;
            if (matchButtonClick(control, _technicianListReportButton, OnTechnicianListReportButtonClick)) return;
            if (matchButtonClick(control, _otherListReportButton, OnOtherListReportButtonClick)) return;
            if (matchButtonClick(control, _supplierListReportButton, OnSupplierListReportButtonClick)) return;
            // The order print buttons come as four lines: preview or printer, each for a customer
            // copy and a technician copy. Each of the four has a separate handler, so adding a new
            // copy type means adding both a preview line and a printer line.
            if (matchButtonClick(control, _printPreviewOrdersCustomerButton, OnPrintPreviewOrdersCustomerButtonClick)) return;
            if (matchButtonClick(control, _printPreviewOrdersTechnicianButton, OnPrintPreviewOrdersTechnicianButtonClick)) return;
            if (matchButtonClick(control, _printToPrinterOrdersCustomerButton, OnPrintToPrinterOrdersCustomerButtonClick)) return;
            if (matchButtonClick(control, _printToPrinterOrdersTechnicianButton, OnPrintToPrinterOrdersTechnicianButtonClick)) return;
            if (matchButtonClick(control, _serviceHistoryReportButton, OnServiceHistoryReportButtonClick)) return;
            // The management reports are grouped at the end of the list. This is separate from
            // fireManagementButtonsClick, which deals with setup buttons rather than reports.
            if (matchButtonClick(control, _managementReconciliationReportButton, OnManagementReconciliationReportButtonClick)) return;
            if (matchButtonClick(control, _managementInspectionsDueReportButton, OnManagementInspectionsDueReportButtonClick)) return;
            if (matchButtonClick(control, _managementLabourCodeListReportButton, OnManagementLabourCodeListReportButtonClick)) return;
            if (matchButtonClick(control, _managementSalesCategoryListReportButton, OnManagementSalesCategoryListReportButtonClick)) return;
            if (matchButtonClick(control, _managementUnresolvedAttentionItemsReportButton, OnManagementUnresolvedAttentionItemsReportButtonClick)) return;
            if (matchButtonClick(control, _managementVoidsReportButton, OnManagementVoidsReportButtonClick)) return;
        }

        /// <summary>
        /// The save and close button and the quick access save and print buttons are routed here.
        /// Any other save control needs its own line.
        /// </summary>
        private void fireSaveButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _saveAndCloseEntityButton, OnSaveAndCloseEntityButtonClick)) return;
            if (matchButtonClick(control, _saveQuickAccessButton, OnSaveQuickAccessButtonClick)) return;
            // fireReportsButtonsClick has no line for _printQuickAccessButton. Within this file,
            // its handler is reached only through this method.
            if (matchButtonClick(control, _printQuickAccessButton, OnPrintQuickAccessButtonClick)) return;
        }

        /// <summary>
        /// The two combo boxes go through the same matchButtonClick helper as the buttons. Whatever
        /// parameter type that helper takes for the field, it must accept these combo box fields.
        /// Their handlers are named as click handlers like the rest.
        /// </summary>
        private void fireComboBoxClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _appointmentShowAsComboBox, OnAppointmentShowAsComboBoxClick)) return;
            if (matchButtonClick(control, _homeSearchComboBox, OnHomeSearchComboBoxClick)) return;
        }

        /// <summary>
        /// Routes setup and list-maintenance buttons, first match wins. If a control falls through
        /// all the lines, nothing happens.
        /// </summary>
        private void fireManagementButtonsClick(CommandBarControl control)
        {
            if (matchButtonClick(control, _customFieldsManagementButton, OnCustomFieldsManagementButtonClick)) return;
            if (matchButtonClick(control, _additionalFeeListManagementButton, OnAdditionalFeeListManagementButtonClick)) return;
            if (matchButtonClick(control, _creditCardListManagementButton, OnCreditCardListManagementButtonClick)) return;
            if (matchButtonClick(control, _salesCategoriesManagementButton, OnSalesCategoriesManagementButtonClick)) return;
            if (matchButtonClick(control, _stockCategoriesManagementButton, OnStockCategoriesManagementButtonClick)) return;
            if (matchButtonClick(control, _optionsManagementButton, OnOptionsManagementButtonClick)) return;
            if (matchButtonClick(control, _labourListManagementButton, OnLabourListManagementButtonClick)) return;
            // The labour quick access button is deliberately given
            // OnLabourListManagementButtonClick, the same handler as the labour list button above.
            // Both controls therefore open the same thing. Changing that handler affects both, and
            // giving the quick access button its own behaviour means pointing this line at a
            // different handler.
            if (matchButtonClick(control, _labourQuickAccessButton, OnLabourListManagementButtonClick)) return;
            // The labour and stock item price change buttons each have a dedicated handler. These
            // are separate from the list handlers of the lines around them.
            if (matchButtonClick(control, _labourPriceChangeButton, OnLabourPriceChangeButtonClick)) return;
            if (matchButtonClick(control, _stockItemPriceChangeButton, OnStockItemPriceChangeButtonClick)) return;
            if (matchButtonClick(control, _taxProfileListManagementButton, OnTaxProfileListManagementButtonClick)) return;
            if (matchButtonClick(control, _userListManagementButton, OnUserListManagementButtonClick)) return;
            if (matchButtonClick(control, _roleListManagementButton, OnRoleListManagementButtonClick)) return;
            if (matchButtonClick(control, _paidOutListManagementButton, OnPaidOutListManagementButtonClick)) return;
            // The balance forward button is the last pair in this group, so a control that reaches
            // here unmatched ends up with no handler.
            if (matchButtonClick(control, _balanceForwardButton, OnBalanceForwardButtonClick)) return;
        }

        /// <summary>
        /// Routes buttons that act on the current record (orders, estimates, accounts and so on)
        /// with the same first-match rule. No line here shares a handler with another.
        /// </summary>
        private void fireActionButtonsClick(CommandBarControl control)
        {
            // The order actions come first: credit, void, duplicate, complete, checkout. Since
            // only the first matching line runs, each button field should appear once. A second
            // line for the same field would never be reached.
            if (matchButtonClick(control, _creditOrderButton, OnCreditOrderButtonClick)) return;
            if (matchButtonClick(control, _voidOrderButton, OnVoidOrderButtonClick)) return;
            if (matchButtonClick(control, _duplicateOrderButton, OnDuplicateOrderButtonClick)) return;
            if (matchButtonClick(control, _completeOrderButton, OnCompleteOrderButtonClick)) return;
            if (matchButtonClick(control, _checkoutOrderButton, OnCheckoutOrderButtonClick)) return;
            // Delete is tied to the entity in general rather than to orders. It uses the shared
            // _deleteEntityButton, like _saveAndCloseEntityButton in the save group.
            if (matchButtonClick(control, _deleteEntityButton, OnDeleteEntityButtonClick)) return;
            // The accounts receivable payment and interest buttons are handled in the action
            // group, not the management group.
            if (matchButtonClick(control, _accountReceivablesPaymentButton, OnAccountReceivablesPaymentButtonClick)) return;
            if (matchButtonClick(control, _accountReceivablesInterestButton, OnAccountReceivablesInterestButtonClick)) return;
            // The estimate cancel and convert actions come next. The filters that show converted
            // or cancelled estimates are instead routed in fireDisplayButtonsClick.
            if (matchButtonClick(control, _cancelEstimateButton, OnCancelEstimateButtonClick)) return;
            if (matchButtonClick(control, _convertEstimateButton, OnConvertEstimateButtonClick)) return;
            // The remaining actions (serial number decode, appointment printing, account quick
            // access) have no common theme. They are listed last, and each reaches its own
            // handler.
            if (matchButtonClick(control, _decodeSerialNumberButton, OnDecodeSerialNumberButtonClick)) return;
            if (matchButtonClick(control, _printAppointmentsButton, OnPrintAppointmentsButtonClick)) return;
            if (matchButtonClick(control, _accountQuickAccessButton, OnAccountQuickAccessButtonClick)) return;
        }

        #endregion Methods
    }
}
