/*
 * Builds the controls of the Orders ribbon tab lazily and exposes a click event for each of them.
 * Each getter creates its control the first time it is read, using addButton, addButtonPopUp or
 * OrdersTab.Groups.AddGroup with an id from nextControlId. It then sets the icon and caches the
 * control in a backing field, so later reads return the same instance. A button getter reads its
 * group property first, so a group is created by the first read of any of its buttons, and
 * controls appear in the order their getters are first read. Each On...Click method raises the
 * matching event, with the control as sender, only when subscribers exist.
 */
using System;
using XtremeCommandBars;

namespace MelriVio {
    public partial class RibbonBarWrapper {
        #region Orders tab controls

        /// <summary>
        /// Raised by OnVoidOrderButtonClick with VoidOrderButton as sender; the argument is always
        /// a fresh, empty EventArgs.
        /// </summary>
        public event EventHandler VoidOrderButtonClick;
        public virtual void OnVoidOrderButtonClick() {
            if (VoidOrderButtonClick != null)
                VoidOrderButtonClick(VoidOrderButton, new EventArgs());
        }

        /// <summary>
        /// Creates the button in ActionOrdersGroup on first read, and the position among that
        /// group's buttons follows the order of first reads. The setter only replaces the cached
        /// field: assigning null makes the next read add another button to the group, and assigning
        /// a control does not place it on the ribbon.
        /// </summary>
        public CommandBarButton DuplicateOrderButton {
            get {
                if (_duplicateOrderButton == null) {
                    _duplicateOrderButton = addButton(ActionOrdersGroup, Properties.Resources.DuplicateButtonText);
                    _duplicateOrderButton.IconId = ID_DUPLICATE_ORDER_ICON;
                }

                return _duplicateOrderButton;
            }
            set { _duplicateOrderButton = value; }
        }


        public event EventHandler DuplicateOrderButtonClick;
        /// <summary>
        /// Passes the DuplicateOrderButton property rather than the field as sender, so raising the
        /// event before the button was ever read creates the button and adds it to the ribbon as a
        /// side effect.
        /// </summary>
        public virtual void OnDuplicateOrderButtonClick() {
            if (DuplicateOrderButtonClick != null)
                DuplicateOrderButtonClick(DuplicateOrderButton, new EventArgs());
        }

        /// <summary>
        /// Same lazy pattern as DuplicateOrderButton, in the same ActionOrdersGroup, with a blue
        /// checkmark icon.
        /// </summary>
        public CommandBarButton CompleteOrderButton {
            get {
                if (_completeOrderButton == null) {
                    _completeOrderButton = addButton(ActionOrdersGroup, Properties.Resources.CompleteButtonText);
                    _completeOrderButton.IconId = ID_BLUE_CHECKMARK_ICON;
                }

                return _completeOrderButton;
            }
            set { _completeOrderButton = value; }
        }


        public event EventHandler CompleteOrderButtonClick;
        /// <summary>
        /// Reads CompleteOrderButton for the sender, so this creates the button if it does not
        /// exist yet.
        /// </summary>
        public virtual void OnCompleteOrderButtonClick() {
            if (CompleteOrderButtonClick != null)
                CompleteOrderButtonClick(CompleteOrderButton, new EventArgs());
        }

        /// <summary>
        /// Uses the green checkmark icon, which tells it apart from Complete's blue one in the same
        /// group.
        /// </summary>
        public CommandBarButton CheckoutOrderButton {
            get {
                if (_checkoutOrderButton == null) {
                    _checkoutOrderButton = addButton(ActionOrdersGroup, Properties.Resources.CheckoutButtonText);
                    _checkoutOrderButton.IconId = ID_GREEN_CHECKMARK_ICON;
                }

                return _checkoutOrderButton;
            }
            set { _checkoutOrderButton = value; }
        }


        public event EventHandler CheckoutOrderButtonClick;
        /// <summary>
        /// Reads CheckoutOrderButton for the sender, so this creates the button if it does not
        /// exist yet.
        /// </summary>
        public virtual void OnCheckoutOrderButtonClick() {
            if (CheckoutOrderButtonClick != null)
                CheckoutOrderButtonClick(CheckoutOrderButton, new EventArgs());
        }


        /// <summary>
        /// Another lazily created button in ActionOrdersGroup, so estimate actions sit in the same
        /// group as the order actions.
        /// </summary>
        public CommandBarButton CancelEstimateButton {
            get {
                if (_cancelEstimateButton == null) {
                    _cancelEstimateButton = addButton(ActionOrdersGroup, Properties.Resources.CancelEstimatesButtonText);
                    _cancelEstimateButton.IconId = ID_CANCEL_ESTIMATE_ICON;
                }

                return _cancelEstimateButton;
            }
            set { _cancelEstimateButton = value; }
        }


        public event EventHandler CancelEstimateButtonClick;
        /// <summary>
        /// Reads CancelEstimateButton for the sender, so this creates the button if it does not
        /// exist yet.
        /// </summary>
        public virtual void OnCancelEstimateButtonClick() {
            if (CancelEstimateButtonClick != null)
                CancelEstimateButtonClick(CancelEstimateButton, new EventArgs());
        }


        public CommandBarButton ConvertEstimateButton {
            get {
                if (_convertEstimateButton == null) {
                    // The caption comes from Site.ConvertEstimateText rather than from the
                    // resources, and it is read only once, when the button is created. A later
                    // change to that text does not relabel an existing button.
                    _convertEstimateButton = addButton(ActionOrdersGroup, Site.ConvertEstimateText);
                    _convertEstimateButton.IconId = ID_CONVERT_ESTIMATE_TO_ORDER_ICON;
                }

                return _convertEstimateButton;
            }
            set { _convertEstimateButton = value; }
        }


        public event EventHandler ConvertEstimateButtonClick;
        /// <summary>
        /// Reads ConvertEstimateButton for the sender, so this creates the button if it does not
        /// exist yet.
        /// </summary>
        public virtual void OnConvertEstimateButtonClick() {
            if (ConvertEstimateButtonClick != null)
                ConvertEstimateButtonClick(ConvertEstimateButton, new EventArgs());
        }


        /// <summary>
        /// Added to OrdersTab on first read, which happens at the latest when either print popup is
        /// first read. Its place among the tab's groups depends on that moment relative to the
        /// other group getters.
        /// </summary>
        public RibbonGroup PrintOrdersGroup {
            get {
                if (_printOrdersGroup == null)
                    _printOrdersGroup = OrdersTab.Groups.AddGroup(Properties.Resources.PrintGroupText, nextControlId);

                return _printOrdersGroup;
            }
            set { _printOrdersGroup = value; }
        }

        public CommandBarPopup PrintPreviewOrdersPopup {
            get {
                if (_printPreviewOrdersPopup == null) {
                    // Creating the popup also creates its two child buttons right away. The
                    // customer and technician fields therefore stay null until this getter has run
                    // once.
                    _printPreviewOrdersPopup = addButtonPopUp(PrintOrdersGroup, Properties.Resources.PrintPreviewButtonText);
                    // The `as` cast leaves the field null if Controls.Add returns something that
                    // is not a CommandBarButton. The customer button has no public property and
                    // reaches handlers only as an event sender.
                    _printPreviewOrdersCustomerButton = _printPreviewOrdersPopup.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.CustomerCopyText) as CommandBarButton;
                    _printPreviewOrdersTechnicianButton = _printPreviewOrdersPopup.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.TechnicianCopyText) as CommandBarButton;

                    // The icon is set on the popup itself; the two child buttons get no icon here.
                    _printPreviewOrdersPopup.IconId = ID_PRINT_PREVIEW_ICON;
                }

                return _printPreviewOrdersPopup;
            }
            set { _printPreviewOrdersPopup = value; }
        }

        /// <summary>
        /// Returns the cached field without creating anything, so it is null until
        /// PrintPreviewOrdersPopup has been read. It has no setter.
        /// </summary>
        public CommandBarButton PrintPreviewOrdersTechnicianButton {
            get { return _printPreviewOrdersTechnicianButton; }
        }

        public event EventHandler PrintPreviewOrdersCustomerButtonClick;
        /// <summary>
        /// Unlike the single buttons, this passes the backing field as sender. If the popup was
        /// never read, handlers receive a null sender and nothing is created.
        /// </summary>
        public virtual void OnPrintPreviewOrdersCustomerButtonClick() {
            if (PrintPreviewOrdersCustomerButtonClick != null)
                PrintPreviewOrdersCustomerButtonClick(_printPreviewOrdersCustomerButton, new EventArgs());
        }

        public event EventHandler PrintPreviewOrdersTechnicianButtonClick;
        /// <summary>
        /// Same as the customer variant: the sender is the field, so it is null if
        /// PrintPreviewOrdersPopup has not been read yet.
        /// </summary>
        public virtual void OnPrintPreviewOrdersTechnicianButtonClick() {
            if (PrintPreviewOrdersTechnicianButtonClick != null)
                PrintPreviewOrdersTechnicianButtonClick(_printPreviewOrdersTechnicianButton, new EventArgs());
        }


        /// <summary>
        /// Mirrors PrintPreviewOrdersPopup in the same PrintOrdersGroup: it builds the popup and
        /// its customer and technician children together, this time with the print icon.
        /// </summary>
        public CommandBarPopup PrintToPrinterOrdersPopup {
            get {
                if (_printToPrinterOrdersPopup == null) {
                    _printToPrinterOrdersPopup = addButtonPopUp(PrintOrdersGroup, Properties.Resources.PrintButtonText);
                    // Uses the Add overload with two further null arguments, where the preview
                    // popup uses the shorter one; the cast and the null-until-created rule are the
                    // same.
                    _printToPrinterOrdersCustomerButton = _printToPrinterOrdersPopup.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.CustomerCopyText, null, null) as CommandBarButton;
                    _printToPrinterOrdersTechnicianButton = _printToPrinterOrdersPopup.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.TechnicianCopyText, null, null) as CommandBarButton;

                    _printToPrinterOrdersPopup.IconId = ID_PRINT_ICON;
                }

                return _printToPrinterOrdersPopup;
            }
            set { _printToPrinterOrdersPopup = value; }
        }

        /// <summary>
        /// Null until PrintToPrinterOrdersPopup has been read, and read-only like its preview
        /// counterpart.
        /// </summary>
        public CommandBarButton PrintToPrinterOrdersTechnicianButton {
            get { return _printToPrinterOrdersTechnicianButton; }
        }

        public event EventHandler PrintToPrinterOrdersCustomerButtonClick;
        /// <summary>
        /// The sender is the backing field, which is null if the print popup was never created.
        /// </summary>
        public virtual void OnPrintToPrinterOrdersCustomerButtonClick() {
            if (PrintToPrinterOrdersCustomerButtonClick != null)
                PrintToPrinterOrdersCustomerButtonClick(_printToPrinterOrdersCustomerButton, new EventArgs());
        }

        public event EventHandler PrintToPrinterOrdersTechnicianButtonClick;
        /// <summary>
        /// The sender is the backing field, which is null if the print popup was never created.
        /// </summary>
        public virtual void OnPrintToPrinterOrdersTechnicianButtonClick() {
            if (PrintToPrinterOrdersTechnicianButtonClick != null)
                PrintToPrinterOrdersTechnicianButtonClick(_printToPrinterOrdersTechnicianButton, new EventArgs());
        }

        /// <summary>
        /// Holds both the order filters and the estimate filters. It is created by the first read
        /// of any Display button.
        /// </summary>
        public RibbonGroup DisplayOrdersGroup {
            get {
                if (_displayOrdersGroup == null)
                    _displayOrdersGroup = OrdersTab.Groups.AddGroup(Properties.Resources.DisplayGroupText, nextControlId);

                return _displayOrdersGroup;
            }
            set { _displayOrdersGroup = value; }
        }
        public CommandBarButton DisplayOrdersShowAllButton {
            get {
                if (_displayOrdersShowAllButton == null) {
                    // Every display filter except Show All shares ID_FILTER_SMALL_ICON. Show All
                    // uses ID_LIST_ICON.
                    _displayOrdersShowAllButton = addButton(DisplayOrdersGroup, Properties.Resources.AllOrdersButtonText);
                    _displayOrdersShowAllButton.IconId = ID_LIST_ICON;
                    // Only Show All starts checked, which marks it as the active filter when the
                    // group is built. No code in this file changes Checked after creation, and the
                    // other filters start unchecked.
                    _displayOrdersShowAllButton.Checked = true;
                }

                return _displayOrdersShowAllButton;
            }
            // Replacing or nulling the field does not move the check mark. A new button created by
            // a later read starts checked again.
            set { _displayOrdersShowAllButton = value; }
        }

        public event EventHandler DisplayOrdersShowAllButtonClick;
        /// <summary>
        /// Reads DisplayOrdersShowAllButton for the sender, so raising the event can create the
        /// button as a side effect.
        /// </summary>
        public virtual void OnDisplayOrdersShowAllButtonClick() {
            if (DisplayOrdersShowAllButtonClick != null)
                DisplayOrdersShowAllButtonClick(DisplayOrdersShowAllButton, new EventArgs());
        }

        /// <summary>
        /// This is a filter button, not a toggle: nothing here sets Checked on it.
        /// </summary>
        public CommandBarButton DisplayOrdersShowWipButton {
            get {
                if (_displayOrdersShowWipButton == null) {
                    _displayOrdersShowWipButton = addButton(DisplayOrdersGroup, Properties.Resources.WIPOrdersButtonText);
                    _displayOrdersShowWipButton.IconId = ID_FILTER_SMALL_ICON;
                }

                return _displayOrdersShowWipButton;
            }
            set { _displayOrdersShowWipButton = value; }
        }

        public event EventHandler DisplayOrdersShowWipButtonClick;
        /// <summary>
        /// Reads DisplayOrdersShowWipButton for the sender, so this creates the button if it does
        /// not exist yet.
        /// </summary>
        public virtual void OnDisplayOrdersShowWipButtonClick() {
            if (DisplayOrdersShowWipButtonClick != null)
                DisplayOrdersShowWipButtonClick(DisplayOrdersShowWipButton, new EventArgs());
        }

        /// <summary>
        /// Same filter pattern as the WIP button, in DisplayOrdersGroup with the shared filter
        /// icon.
        /// </summary>
        public CommandBarButton DisplayOrdersShowInvoicedButton {
            get {
                if (_displayOrdersShowInvoicedButton == null) {
                    _displayOrdersShowInvoicedButton = addButton(DisplayOrdersGroup, Properties.Resources.InvoicedOrdersButtonText);
                    _displayOrdersShowInvoicedButton.IconId = ID_FILTER_SMALL_ICON;
                }

                return _displayOrdersShowInvoicedButton;
            }
            set { _displayOrdersShowInvoicedButton = value; }
        }

        public event EventHandler DisplayOrdersShowInvoicedButtonClick;
        public virtual void OnDisplayOrdersShowInvoicedButtonClick() {
            if (DisplayOrdersShowInvoicedButtonClick != null)
                DisplayOrdersShowInvoicedButtonClick(DisplayOrdersShowInvoicedButton, new EventArgs());
        }

        /// <summary>
        /// Same filter pattern, in DisplayOrdersGroup with the shared filter icon.
        /// </summary>
        public CommandBarButton DisplayOrdersShowVoidedButton {
            get {
                if (_displayOrdersShowVoidedButton == null) {
                    _displayOrdersShowVoidedButton = addButton(DisplayOrdersGroup, Properties.Resources.VoidedOrdersButtonText);
                    _displayOrdersShowVoidedButton.IconId = ID_FILTER_SMALL_ICON;
                }

                return _displayOrdersShowVoidedButton;
            }
            set { _displayOrdersShowVoidedButton = value; }
        }

        public event EventHandler DisplayOrdersShowVoidedButtonClick;
        public virtual void OnDisplayOrdersShowVoidedButtonClick() {
            if (DisplayOrdersShowVoidedButtonClick != null)
                DisplayOrdersShowVoidedButtonClick(DisplayOrdersShowVoidedButton, new EventArgs());
        }

        /// <summary>
        /// Although named for estimates, this button is added to DisplayOrdersGroup, next to the
        /// order filters.
        /// </summary>
        public CommandBarButton DisplayEstimatesShowOpenButton {
            get {
                if (_displayEstimatesShowOpenButton == null) {
                    _displayEstimatesShowOpenButton = addButton(DisplayOrdersGroup, Properties.Resources.OpenButtonText);
                    _displayEstimatesShowOpenButton.IconId = ID_FILTER_SMALL_ICON;
                }

                return _displayEstimatesShowOpenButton;
            }
            set { _displayEstimatesShowOpenButton = value; }
        }

        public event EventHandler DisplayEstimatesShowOpenButtonClick;
        public virtual void OnDisplayEstimatesShowOpenButtonClick() {
            if (DisplayEstimatesShowOpenButtonClick != null)
                DisplayEstimatesShowOpenButtonClick(DisplayEstimatesShowOpenButton, new EventArgs());
        }

        /// <summary>
        /// Also placed in DisplayOrdersGroup with the shared filter icon, like the other estimate
        /// filters.
        /// </summary>
        public CommandBarButton DisplayEstimatesShowConvertedButton {
            get {
                if (_displayEstimatesShowConvertedButton == null) {
                    _displayEstimatesShowConvertedButton = addButton(DisplayOrdersGroup, Properties.Resources.ConvertedEstimatesButtonText);
                    _displayEstimatesShowConvertedButton.IconId = ID_FILTER_SMALL_ICON;
                }

                return _displayEstimatesShowConvertedButton;
            }
            set { _displayEstimatesShowConvertedButton = value; }
        }

        public event EventHandler DisplayEstimatesShowConvertedButtonClick;
        public virtual void OnDisplayEstimatesShowConvertedButtonClick() {
            if (DisplayEstimatesShowConvertedButtonClick != null)
                DisplayEstimatesShowConvertedButtonClick(DisplayEstimatesShowConvertedButton, new EventArgs());
        }

        /// <summary>
        /// Also placed in DisplayOrdersGroup with the shared filter icon, like the other estimate
        /// filters.
        /// </summary>
        public CommandBarButton DisplayEstimatesShowCancelledButton {
            get {
                if (_displayEstimatesShowCancelledButton == null) {
                    _displayEstimatesShowCancelledButton = addButton(DisplayOrdersGroup, Properties.Resources.CancelledEstimatesButtonText);
                    _displayEstimatesShowCancelledButton.IconId = ID_FILTER_SMALL_ICON;
                }

                return _displayEstimatesShowCancelledButton;
            }
            set { _displayEstimatesShowCancelledButton = value; }
        }

        public event EventHandler DisplayEstimatesShowCancelledButtonClick;
        /// <summary>
        /// Reads DisplayEstimatesShowCancelledButton for the sender, so this creates the button if
        /// it does not exist yet.
        /// </summary>
        public virtual void OnDisplayEstimatesShowCancelledButtonClick() {
            if (DisplayEstimatesShowCancelledButtonClick != null)
                DisplayEstimatesShowCancelledButtonClick(DisplayEstimatesShowCancelledButton, new EventArgs());
        }

        /// <summary>
        /// Added to OrdersTab on first read, normally through FindOrderButton or GoToOrderButton.
        /// </summary>
        public RibbonGroup FindOrdersGroup {
            get {
                if (_findOrdersGroup == null)
                    _findOrdersGroup = OrdersTab.Groups.AddGroup(Properties.Resources.FindGroupText, nextControlId);

                return _findOrdersGroup;
            }
            set { _findOrdersGroup = value; }
        }

        /// <summary>
        /// The first read creates FindOrdersGroup if it is still null, then adds this button to it.
        /// </summary>
        public CommandBarButton FindOrderButton {
            get {
                if (_findOrderButton == null) {
                    _findOrderButton = addButton(FindOrdersGroup, Properties.Resources.FindButtonText);
                    _findOrderButton.IconId = ID_FIND_ICON;
                }

                return _findOrderButton;
            }
            set { _findOrderButton = value; }
        }

        public event EventHandler FindOrderButtonClick;
        public virtual void OnFindOrderButtonClick() {
            if (FindOrderButtonClick != null)
                FindOrderButtonClick(FindOrderButton, new EventArgs());
        }

        /// <summary>
        /// Uses the small go-to icon; it shares FindOrdersGroup with the Find button, ordered by
        /// first read.
        /// </summary>
        public CommandBarButton GoToOrderButton {
            get {
                if (_goToOrderButton == null) {
                    _goToOrderButton = addButton(FindOrdersGroup, Properties.Resources.GoToButtonText);
                    _goToOrderButton.IconId = ID_GOTO_SMALL_ICON;
                }

                return _goToOrderButton;
            }
            set { _goToOrderButton = value; }
        }

        public event EventHandler GoToOrderButtonClick;
        /// <summary>
        /// Reads GoToOrderButton for the sender, so this creates the button if it does not exist
        /// yet.
        /// </summary>
        public virtual void OnGoToOrderButtonClick() {
            if (GoToOrderButtonClick != null)
                GoToOrderButtonClick(GoToOrderButton, new EventArgs());
        }
        #endregion
    }
}
