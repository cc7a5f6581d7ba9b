/*
 * Builds the ribbon for the Home and Orders tabs and registers the images its controls show.
 * loadIcons hands each resource bitmap, some of them layered with a second image by Combine, to
 * AddIcon under an integer id, and the control getters later point at those images by setting
 * IconId. Each tab, group and control is created lazily the first time its property is read, so a
 * button's getter pulls in its group, which pulls in its tab. Tabs and controls therefore appear
 * in the order their getters are first reached. Each On...Click method raises its event with the
 * matching lazily built control as sender.
 */
using System;
using System.Collections.Generic;
using XtremeCommandBars;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Class to reference the elements of the Ribbon Bar
    /// </summary>
    public partial class RibbonBarWrapper
    {
        /// <summary>
        /// Registers every image the ribbon uses, one AddIcon call per id. Every IconId assigned by
        /// the getters in this file names an id registered here. One resource can back several ids.
        /// For example, base_calendar_32 is stored plain as ID_CALENDAR_ICON and again, layered
        /// with base_asterick_32, as ID_NEW_APPOINTMENT_ICON.
        /// </summary>
        private void loadIcons()
        {
            // ID_REFRESH_ICON is the refresh arrow, which RefreshOrdersButton also uses.
            AddIcon(Resources._112_RefreshArrow_Blue_32x32_72, ID_REFRESH_ICON);
            AddIcon(Resources.base_binoculars_32, ID_FIND_ICON);
            AddIcon(Resources.PrintEntireDocument, ID_REPORT_ICON);
            AddIcon(Resources.base_calendar_32, ID_CALENDAR_ICON);
            AddIcon(Resources.List, ID_LIST_ICON);
            AddIcon(Resources.Filter2HS, ID_FILTER_SMALL_ICON);
            AddIcon(Resources.GoToNextHS, ID_GOTO_SMALL_ICON);
            AddIcon(Resources.Cursor_16x16, ID_CURSOR_ICON);
            AddIcon(Resources.ProtectFormHS, ID_LOCK_SMALL_ICON);
            // ID_OPEN_ICON is the folder icon, which OpenOrderButton also uses.
            AddIcon(Resources.Folder, ID_OPEN_ICON);
            AddIcon(Resources.Delete_black_32x32, ID_DELETE_ICON);
            AddIcon(Resources.Print_32x32, ID_PRINT_ICON);
            // The print preview image is not a single resource: Page is combined with
            // base_mag_glass_32x32 and the result is registered under its own id.
            AddIcon(Resources.Page.Combine(Resources.base_mag_glass_32x32), ID_PRINT_PREVIEW_ICON);
            AddIcon(Resources.clear_16x16, ID_CLEAR_ICON);
            AddIcon(Resources.FindHS, ID_FIND_SMALL_ICON);
            AddIcon(Resources.ZoomHS, ID_SEARCH_ICON);
            AddIcon(Resources.decode, ID_DECODE);
            AddIcon(Resources.PrimaryKeyHS, ID_KEY_SMALL);
            // The "new" icons from here to ID_NEW_ESTIMATE_ICON follow one pattern: an entity
            // image combined with base_asterick_32. The plain entity images are registered
            // separately, or as the 16x16 variants further down.
            AddIcon(Resources.IssueTracking_32x32.Combine(Resources.base_asterick_32), ID_NEW_ORDER_ICON);
            AddIcon(Resources.Customer_32x32.Combine(Resources.base_asterick_32), ID_NEW_CUSTOMER_ICON);
            AddIcon(Resources.Supplier_32x32.Combine(Resources.base_asterick_32), ID_NEW_SUPPLIER_ICON);
            AddIcon(Resources.Technician_32x32.Combine(Resources.base_asterick_32), ID_NEW_TECHNICIAN_ICON);
            AddIcon(Resources.box_32x32.Combine(Resources.base_asterick_32), ID_NEW_STOCKITEM_ICON);
            AddIcon(Resources.base_calendar_32.Combine(Resources.base_asterick_32), ID_NEW_APPOINTMENT_ICON);
            AddIcon(Resources.wrench_32x32.Combine(Resources.base_asterick_32), ID_NEW_SERVICEITEM_ICON);
            AddIcon(Resources.PendingRequest_32x32_72.Combine(Resources.base_asterick_32), ID_NEW_OTHER_ICON);
            // New_Items_32x32 and base_plus_sign_32 are used as they are, with no overlay, unlike
            // the neighbouring "new" entries.
            AddIcon(Resources.New_Items_32x32, ID_NEW_ITEMS_ICON);
            AddIcon(Resources.Table_32.Combine(Resources.base_asterick_32), ID_NEW_GENERIC_ICON);
            AddIcon(Resources.bulleted_list_options.Combine(Resources.base_asterick_32), ID_NEW_ESTIMATE_ICON);
            AddIcon(Resources.base_plus_sign_32, ID_NEW_INTERACTION_ICON);
            AddIcon(Resources.Duplicate_Order_32x32, ID_DUPLICATE_ORDER_ICON);
            AddIcon(Resources.Duplicate_Estimate_32x32, ID_DUPLICATE_ESTIMATE_ICON);
            AddIcon(Resources.DeleteHS, ID_DELETE_SMALL_ICON);
            AddIcon(Resources.Edit_UndoHS, ID_REDO_SMALL_ICON);
            AddIcon(Resources.settings_32, ID_SETTINGS_ICON);
            AddIcon(Resources.Table_32, ID_TABLE_ICON);
            AddIcon(Resources.TableProperties_32x32, ID_TABLE_PROPERTIES_ICON);
            AddIcon(Resources.base_checkmark_32, ID_BLUE_CHECKMARK_ICON);
            AddIcon(Resources.green_checkmark_32, ID_GREEN_CHECKMARK_ICON);
            // The company preferences image layers BaseProperties_32x32 over settings_32, the same
            // base bitmap that ID_SETTINGS_ICON shows alone.
            AddIcon(Resources.settings_32.Combine(Resources.BaseProperties_32x32), ID_COMPANY_PREFERENCES_ICON);
            AddIcon(Resources.ConvertToOrder_32x32, ID_CONVERT_ESTIMATE_TO_ORDER_ICON);
            AddIcon(Resources.Cancel_Estimate_32x32, ID_CANCEL_ESTIMATE_ICON);
            // Edit_UndoHS appears twice, alone as ID_REDO_SMALL_ICON and here over Page as
            // ID_REDO_LARGE_ICON, so the small and large variants share the overlay image.
            AddIcon(Resources.Page.Combine(Resources.Edit_UndoHS), ID_REDO_LARGE_ICON);
            AddIcon(Resources.Page.Combine(Resources.base_interest_32x32), ID_INTEREST_ICON);
            AddIcon(Resources.currency_dollar, ID_PAYMENT_ICON);
            AddIcon(Resources.up_down_question, ID_PRICE_CHANGE_ICON);
            AddIcon(Resources.Save_and_Close_32x32, ID_SAVE_AND_CLOSE_ICON);
            AddIcon(Resources.saveHS, ID_SAVE_SMALL_ICON);
            AddIcon(Resources.PrintHS, ID_PRINT_SMALL_ICON);
            AddIcon(Resources.TableHS, ID_TABLE_SMALL_ICON);
            // The remaining entries are 16x16 images. They are used by the popup entries under the
            // New Items button rather than by the large group buttons.
            AddIcon(Resources.ShowAs_16x16, ID_SHOWAS_ICON);
            AddIcon(Resources.Low_Priority_16x16, ID_LOW_PRIORITY_ICON);
            AddIcon(Resources.High_Priority_16x16, ID_HIGH_PRIORITY_ICON);
            AddIcon(Resources.Customer_16x16, ID_CUSTOMER_SMALL_ICON);
            AddIcon(Resources.Supplier_16x16, ID_SUPPLIER_SMALL_ICON);
            AddIcon(Resources.wrench_16x16, ID_SERVICEITEM_SMALL_ICON);
            AddIcon(Resources.pending_request_16x16_72, ID_OTHERITEM_SMALL_ICON);
            AddIcon(Resources.Technician_16x16, ID_TECHNICIAN_SMALL_ICON);
            AddIcon(Resources.box_16x16, ID_STOCKITEM_SMALL_ICON);
            AddIcon(Resources.Calendar_scheduleHS, ID_APPOINTMENT_SMALL_ICON);
        }
        /// <summary>
        /// Makes a bitmap available to ribbon controls under the given id, which controls reference
        /// through IconId. The id is the only key, so a caller chooses ids that do not collide with
        /// other registrations.
        /// </summary>
        public void AddIcon(System.Drawing.Bitmap bitmap, int id)
        {
            // GetHbitmap creates a GDI bitmap handle from the managed Bitmap. The handle is
            // narrowed to an int and registered under the normal image state only, so no separate
            // disabled or hot images are supplied here.
            CommandBar.Icons.AddBitmap(bitmap.GetHbitmap().ToInt32(), id, XTPImageState.xtpImageNormal, true);
        }

        #region Ribbon Controls

        #region HomeTab
        /// <summary>
        /// Cached tab; null until HomeTab is first read or until the setter stores null.
        /// </summary>
        private RibbonTab _homeTab;
        public RibbonTab HomeTab
        {
            // Inserts the tab into RibbonBar on the first read, captioned by
            // Resources.HomeTabText, and returns the same instance on later reads.
            get
            {
                if (_homeTab == null)
                {
                    _homeTab = RibbonBar.InsertTab(nextControlId, Resources.HomeTabText);
                }
                return _homeTab;
            }
            // Replacing the cached tab does not remove the previously inserted one from RibbonBar.
            // Setting null makes the next read insert a new tab.
            set { _homeTab = value; }
        }
        public event EventHandler HomeTabClick;
        /// <summary>
        /// Because the sender is taken from the HomeTab getter, raising this event before the tab
        /// exists inserts it first. Nothing happens when no handler is attached.
        /// </summary>
        public virtual void OnHomeTabClick()
        {
            if (HomeTabClick != null)
            {
                HomeTabClick(HomeTab, new EventArgs());
            }
        }
        #region HomeNewGroup
        /// <summary>
        /// Cached "New" group of the Home tab, built on first access.
        /// </summary>
        private RibbonGroup _homeNewGroup;
        public RibbonGroup HomeNewGroup
        {
            get
            {
                if (_homeNewGroup == null)
                {
                    // Reading HomeTab here means the first access to this group also inserts the
                    // Home tab if needed.
                    _homeNewGroup = HomeTab.Groups.AddGroup(Resources.NewGroupText, nextControlId);
                }
                return _homeNewGroup;
            }
            set { _homeNewGroup = value; }
        }

        #region NewInteractionButton
        /// <summary>
        /// Cached button on the Home tab's New group.
        /// </summary>
        private CommandBarButton _homeNewInteractionButton;
        public CommandBarButton HomeNewInteractionButton
        {
            get
            {
                if (_homeNewInteractionButton == null)
                {
                    // addButton places the button in HomeNewGroup, so the first read here can
                    // cascade into creating the group and the Home tab.
                    _homeNewInteractionButton = addButton(HomeNewGroup, Resources.NewInteractionText);
                    _homeNewInteractionButton.IconId = ID_NEW_INTERACTION_ICON;
                }
                return _homeNewInteractionButton;
            }
            set { _homeNewInteractionButton = value; }
        }
        public event EventHandler HomeNewInteractionButtonClick;
        public virtual void OnHomeNewInteractionButtonClick()
        {
            // The sender is the lazily created button, so this call builds it if it has not been
            // read yet.
            if (HomeNewInteractionButtonClick != null)
            {
                HomeNewInteractionButtonClick(HomeNewInteractionButton, new EventArgs());
            }
        }
        #endregion NewInteractionButton

        #region NewOrderButton
        private CommandBarButton _homeNewOrderButton;
        public CommandBarButton HomeNewOrderButton
        {
            get
            {
                if (_homeNewOrderButton == null)
                {
                    // Shares its caption and icon id with NewOrderButton on the Orders tab, but it
                    // is a separate control stored in its own field and placed in a different
                    // group.
                    _homeNewOrderButton = addButton(HomeNewGroup, Site.NewOrderText);
                    _homeNewOrderButton.IconId = ID_NEW_ORDER_ICON;
                }
                return _homeNewOrderButton;
            }
            set { _homeNewOrderButton = value; }
        }
        #endregion NewOrderButton

        #region NewEstimateButton
        private CommandBarButton _homeNewEstimateButton;
        public CommandBarButton HomeNewEstimateButton
        {
            get
            {
                if (_homeNewEstimateButton == null)
                {
                    // Like HomeNewOrderButton, this mirrors NewEstimateButton on the Orders tab
                    // with a separate control instance.
                    _homeNewEstimateButton = addButton(HomeNewGroup, Site.NewEstimateText);
                    _homeNewEstimateButton.IconId = ID_NEW_ESTIMATE_ICON;
                }
                return _homeNewEstimateButton;
            }
            set { _homeNewEstimateButton = value; }
        }
        #endregion NewEstimateButton

        #region NewItemsButton
        /// <summary>
        /// Popup whose menu entries depend on the authenticated user's role permissions.
        /// </summary>
        private CommandBarPopup _homeNewItemsButton;
        public CommandBarPopup HomeNewItemsButton
        {
            get
            {
                if (_homeNewItemsButton == null)
                {
                    // The menu is filled only inside this null check, so the role flags are read
                    // once, on first access. A later change to Core.AuthenticatedUser.Role does
                    // not rebuild the entries unless the field is reset through the setter.
                    _homeNewItemsButton = addButtonPopUp(HomeNewGroup, Resources.NewItemsButtonText);
                    _homeNewItemsButton.IconId = ID_NEW_ITEMS_ICON;
                    // Each permission flag adds one entry to the popup's own CommandBar and stores
                    // it in its field. When a flag is false, this getter leaves the corresponding
                    // field untouched.
                    if (Core.AuthenticatedUser.Role.AppointmentsCanCreate)
                    {
                        _homeNewAppointmentButton = (CommandBarButton)_homeNewItemsButton.CommandBar.Controls.Add(
                            XTPControlType.xtpControlButton, nextControlId, Resources.NewAppointmentButtonText, false, false);
                        _homeNewAppointmentButton.IconId = ID_APPOINTMENT_SMALL_ICON;
                    }
                    if (Core.AuthenticatedUser.Role.CustomersCanCreate)
                    {
                        _homeNewCustomerButton = (CommandBarButton)_homeNewItemsButton.CommandBar.Controls.Add(
                            XTPControlType.xtpControlButton, nextControlId, Resources.NewCustomerButtonText, false, false);
                        _homeNewCustomerButton.IconId = ID_CUSTOMER_SMALL_ICON;
                    }
                    if (Core.AuthenticatedUser.Role.ServiceItemsCanCreate)
                    {
                        _homeNewServiceItemButton = (CommandBarButton)_homeNewItemsButton.CommandBar.Controls.Add(
                            XTPControlType.xtpControlButton, nextControlId, EditionWrapper.GetValue("NewServiceItemButtonText", Resources.NewServiceItemButtonText), false, false);
                        _homeNewServiceItemButton.IconId = ID_SERVICEITEM_SMALL_ICON;
                    }
                    // The non-short-circuit | evaluates all four flags, and the condition is true
                    // if any one of them is set. When all four are false, no More Items submenu is
                    // created at all.
                    if (Core.AuthenticatedUser.Role.SuppliersCanCreate | Core.AuthenticatedUser.Role.StockCanCreate
                        | Core.AuthenticatedUser.Role.OtherItemsCanCreate | Core.AuthenticatedUser.Role.TechniciansCanCreate)
                    {
                        // The nested popup has its own CommandBar, and the four entries below are
                        // added to it rather than to the top-level popup. For example, a role with
                        // only StockCanCreate gets a More Items submenu holding just the stock
                        // item entry.
                        CommandBarControl moreItemsButton = _homeNewItemsButton.CommandBar.Controls.Add(
                            XTPControlType.xtpControlPopup, nextControlId, Resources.MoreItemsText, -1, false);
                        if (Core.AuthenticatedUser.Role.SuppliersCanCreate)
                        {
                            _homeNewSupplierButton = (CommandBarButton)moreItemsButton.CommandBar.Controls.Add(
                                XTPControlType.xtpControlButton, nextControlId, Resources.NewSupplierButtonText, false, false);
                            _homeNewSupplierButton.IconId = ID_SUPPLIER_SMALL_ICON;
                        }
                        if (Core.AuthenticatedUser.Role.StockCanCreate)
                        {
                            _homeNewStockItemButton = (CommandBarButton)moreItemsButton.CommandBar.Controls.Add(
                                XTPControlType.xtpControlButton, nextControlId, Resources.NewStockItemButtonText, false, false);
                            _homeNewStockItemButton.IconId = ID_STOCKITEM_SMALL_ICON;
                        }
                        if(Core.AuthenticatedUser.Role.OtherItemsCanCreate)
                        {
                            _homeNewOtherItemButton = (CommandBarButton)moreItemsButton.CommandBar.Controls.Add(
                                XTPControlType.xtpControlButton, nextControlId, Resources.NewOtherItemButtonText, false, false);
                            _homeNewOtherItemButton.IconId = ID_OTHERITEM_SMALL_ICON;
                        }
                        if (Core.AuthenticatedUser.Role.TechniciansCanCreate)
                        {
                            _homeNewTechnicianButton = (CommandBarButton)moreItemsButton.CommandBar.Controls.Add(
                                XTPControlType.xtpControlButton, nextControlId, Resources.NewTechnicianButtonText, false, false);
                            _homeNewTechnicianButton.IconId = ID_TECHNICIAN_SMALL_ICON;
                        }
                    }
                }
                // All entries are already attached at this point, so callers receive a fully
                // populated popup on the first read.
                return _homeNewItemsButton;
            }
            set { _homeNewItemsButton = value; }
        }
        #endregion NewItemsButton
        #endregion HomeNewGroup

        #region HomeActionGroup
        /// <summary>
        /// Cached Actions group of the Home tab. It is built from the same
        /// Resources.ActionsGroupText caption as the Orders tab's Actions group, but it is a
        /// distinct group.
        /// </summary>
        private RibbonGroup _homeActionGroup;
        public RibbonGroup HomeActionGroup
        {
            get
            {
                if (_homeActionGroup == null)
                {
                    _homeActionGroup = HomeTab.Groups.AddGroup(Resources.ActionsGroupText, nextControlId);
                }
                return _homeActionGroup;
            }
            set { _homeActionGroup = value; }
        }

        #region HomeSearchComboBox
        private CommandBarComboBox _homeSearchComboBox;
        public CommandBarComboBox HomeSearchComboBox
        {
            get
            {
                if (_homeSearchComboBox == null)
                {
                    // The combo box is created with the fixed caption "Search:" rather than a
                    // resource string. It is configured only once, at creation.
                    _homeSearchComboBox = addComboBox(HomeActionGroup, "Search:");
                    _homeSearchComboBox.DropDownListStyle = true;
                    // Width 200 is applied only when the control is first built; a combo box
                    // assigned through the setter keeps whatever width it already has.
                    _homeSearchComboBox.Width = 200;
                }
                return _homeSearchComboBox;
            }
            set { _homeSearchComboBox = value; }
        }
        public event EventHandler HomeSearchComboBoxClick;
        public virtual void OnHomeSearchComboBoxClick()
        {
            if (HomeSearchComboBoxClick != null)
            {
                HomeSearchComboBoxClick(FindCustomerButton, new EventArgs());
            }
        }
        #endregion HomeSearchComboBox
        #endregion HomeActionGroup
        #endregion HomeTab

        #region OrdersTab
        /// <summary>
        /// Cached Orders tab, inserted into RibbonBar on first access with Site.OrdersText as its
        /// caption.
        /// </summary>
        private RibbonTab _ordersTab;
        public RibbonTab OrdersTab
        {
            get
            {
                if (_ordersTab == null)
                {
                    // Like HomeTab, this takes nextControlId. Whichever tab getter is reached
                    // first inserts its tab first.
                    _ordersTab = RibbonBar.InsertTab(nextControlId, Site.OrdersText);
                }
                return _ordersTab;
            }
            set { _ordersTab = value; }
        }
        public event EventHandler OrdersTabClick;
        /// <summary>
        /// Raising the event through the OrdersTab getter inserts the tab if it does not yet exist.
        /// </summary>
        public virtual void OnOrdersTabClick()
        {
            if (OrdersTabClick != null)
            {
                OrdersTabClick(OrdersTab, new EventArgs());
            }
        }

        #region CommonOrdersGroup
        /// <summary>
        /// Cached Common group of the Orders tab, which holds the new, open and refresh buttons
        /// below.
        /// </summary>
        private RibbonGroup _commonOrdersGroup;
        public RibbonGroup CommonOrdersGroup
        {
            get
            {
                if (_commonOrdersGroup == null)
                {
                    // Reading OrdersTab here makes the first access to this group create the
                    // Orders tab as well.
                    _commonOrdersGroup = OrdersTab.Groups.AddGroup(Resources.CommonGroupText, nextControlId);
                }
                return _commonOrdersGroup;
            }
            set { _commonOrdersGroup = value; }
        }

        #region NewOrderButton
        private CommandBarButton _newOrderButton;
        public CommandBarButton NewOrderButton
        {
            get
            {
                if (_newOrderButton == null)
                {
                    // Uses the same caption and icon id as HomeNewOrderButton but lives in
                    // CommonOrdersGroup, so the two can be shown, handled and replaced
                    // independently.
                    _newOrderButton = addButton(CommonOrdersGroup, Site.NewOrderText);
                    _newOrderButton.IconId = ID_NEW_ORDER_ICON;
                }
                return _newOrderButton;
            }
            set { _newOrderButton = value; }
        }
        public event EventHandler NewOrderButtonClick;
        /// <summary>
        /// Handlers attached here receive NewOrderButton, not HomeNewOrderButton, as sender.
        /// </summary>
        public virtual void OnNewOrderButtonClick()
        {
            if (NewOrderButtonClick != null)
            {
                NewOrderButtonClick(NewOrderButton, new EventArgs());
            }
        }
        #endregion NewOrderButton

        #region NewEstimateButton
        private CommandBarButton _newEstimateButton;
        public CommandBarButton NewEstimateButton
        {
            get
            {
                if (_newEstimateButton == null)
                {
                    // Mirrors HomeNewEstimateButton, with the same text and icon but a separate
                    // control in the Orders tab's Common group.
                    _newEstimateButton = addButton(CommonOrdersGroup, Site.NewEstimateText);
                    _newEstimateButton.IconId = ID_NEW_ESTIMATE_ICON;
                }
                return _newEstimateButton;
            }
            set { _newEstimateButton = value; }
        }
        public event EventHandler NewEstimateButtonClick;
        public virtual void OnNewEstimateButtonClick()
        {
            if (NewEstimateButtonClick != null)
            {
                NewEstimateButtonClick(NewEstimateButton, new EventArgs());
            }
        }
        #endregion NewEstimateButton

        #region OpenOrderButton
        private CommandBarButton _openOrderButton;
        public CommandBarButton OpenOrderButton
        {
            get
            {
                if (_openOrderButton == null)
                {
                    // Uses Resources.OpenButtonText.
                    _openOrderButton = addButton(CommonOrdersGroup, Resources.OpenButtonText);
                    // ID_OPEN_ICON is the folder registered in loadIcons.
                    _openOrderButton.IconId = ID_OPEN_ICON;
                }
                return _openOrderButton;
            }
            set { _openOrderButton = value; }
        }
        public event EventHandler OpenOrderButtonClick;
        /// <summary>
        /// The sender is taken from the OpenOrderButton getter, so the button is created on demand
        /// if no code has read it yet.
        /// </summary>
        public virtual void OnOpenOrderButtonClick()
        {
            if (OpenOrderButtonClick != null)
            {
                OpenOrderButtonClick(OpenOrderButton, new EventArgs());
            }
        }
        #endregion OpenOrderButton

        #region RefreshOrdersButton
        /// <summary>
        /// Cached refresh button; the declaration continues onto the following line.
        /// </summary>
        private CommandBarButton _refreshOrdersButton
           ;
        public CommandBarButton RefreshOrdersButton
        {
            get
            {
                if (_refreshOrdersButton == null)
                {
                    // Placed in CommonOrdersGroup, after whichever of the new and open buttons
                    // were created earlier.
                    _refreshOrdersButton = addButton(CommonOrdersGroup, Resources.RefreshButtonText);
                    // ID_REFRESH_ICON is the refresh arrow registered in loadIcons.
                    _refreshOrdersButton.IconId = ID_REFRESH_ICON;
                }
                return _refreshOrdersButton;
            }
            set { _refreshOrdersButton = value; }
        }
        public event EventHandler RefreshOrdersButtonClick;
        /// <summary>
        /// Raises RefreshOrdersButtonClick with the button as sender. Nothing happens when no
        /// handler is attached.
        /// </summary>
        public virtual void OnRefreshOrdersButtonClick()
        {
            if (RefreshOrdersButtonClick != null)
            {
                RefreshOrdersButtonClick(RefreshOrdersButton, new EventArgs());
            }
        }
        #endregion RefreshOrdersButton

        #endregion CommonOrdersGroup

        #region ActionOrdersGroup
        /// <summary>
        /// Cached Actions group of the Orders tab. Its caption text is shared with HomeActionGroup,
        /// but it is added to OrdersTab.Groups.
        /// </summary>
        private RibbonGroup _actionOrdersGroup;
        public RibbonGroup ActionOrdersGroup
        {
            get
            {
                if (_actionOrdersGroup == null)
                {
                    // The first read of this group inserts the Orders tab too if no other Orders
                    // getter has run yet.
                    _actionOrdersGroup = OrdersTab.Groups.AddGroup(Resources.ActionsGroupText, nextControlId);
                }
                return _actionOrdersGroup;
            }
            set { _actionOrdersGroup = value; }
        }

        #region CreditOrderButton
        private CommandBarButton _creditOrderButton;
        public CommandBarButton CreditOrderButton
        {
            get
            {
                if (_creditOrderButton == null)
                {
                    // The credit button shows ID_REDO_SMALL_ICON, which loadIcons registers from
                    // Edit_UndoHS.
                    _creditOrderButton = addButton(ActionOrdersGroup, Resources.CreditOrderButtonText);
                    _creditOrderButton.IconId = ID_REDO_SMALL_ICON;
                }
                return _creditOrderButton;
            }
            set { _creditOrderButton = value; }
        }
        public event EventHandler CreditOrderButtonClick;
        /// <summary>
        /// The sender is CreditOrderButton through its getter, so raising the event builds the
        /// button on demand.
        /// </summary>
        public virtual void OnCreditOrderButtonClick()
        {
            if (CreditOrderButtonClick != null)
            {
                CreditOrderButtonClick(CreditOrderButton, new EventArgs());
            }
        }
        #endregion CreditOrderButton

        #region VoidOrderButton
        private CommandBarButton _voidOrderButton;
        public CommandBarButton VoidOrderButton
        {
            get
            {
                if (_voidOrderButton == null)
                {
                    // The void button reuses ID_DELETE_SMALL_ICON, the DeleteHS image registered
                    // in loadIcons.
                    _voidOrderButton = addButton(ActionOrdersGroup, Resources.VoidButtonText);
                    _voidOrderButton.IconId = ID_DELETE_SMALL_ICON;
                }
                return _voidOrderButton;
            }
            // Assigning a different control here replaces the cached reference. Later reads then
            // return that control without applying the delete icon.
            set { _voidOrderButton = value; }
        }
        #endregion VoidOrderButton

        #endregion ActionOrdersGroup
        #endregion OrdersTab
        #endregion Ribbon Controls
    }
}
