/*
 * Builds the controls of a ribbon's technician find and report groups and its management tab on
 * demand, and raises a click event for each one. Every control property creates its control on
 * first read and caches it in a field. The getters chain parent first: a button reads its group,
 * and a management group reads ManagementTab, so a first read can create several levels. Each
 * On…Click method raises its event with the matching control as sender, and reading that control
 * can create it. The setters only swap the cached reference. Assigning null makes the next read
 * build a fresh control.
 */
using System ;
using System.Drawing.Imaging ;
using System.Windows.Forms ;
using System.Resources ;

namespace MelriVio{
	public partial class RibbonBarWrapper{
		/// <summary>
		/// Raised through OnTechnicianListReportButtonClick. The sender is whatever the
		/// TechnicianListReportButton property returns.
		/// </summary>
		public event System.EventHandler TechnicianListReportButtonClick;
		public virtual void OnTechnicianListReportButtonClick() {
			// With no subscribers the delegate is null and calling it would throw
			// NullReferenceException. The check also means the sender property is not read at all
			// when nobody listens.
			if (TechnicianListReportButtonClick != null) {
				TechnicianListReportButtonClick(TechnicianListReportButton, new EventArgs());
			}
		}

		/// <summary>
		/// Built on first read: the button is added to TechnicianReportsGroup with ID_REPORT_ICON,
		/// large-icon style and a tooltip. Assigning through the setter only replaces the cached
		/// reference and adds nothing to the ribbon; assigning null makes the next read add another
		/// button.
		/// </summary>
		public XtremeCommandBars.CommandBarButton TechnicianEfficiencyReportButton{
			get{
				if(_technicianEfficiencyReportButton==null){
					_technicianEfficiencyReportButton = addButton(TechnicianReportsGroup, MelriVio.Properties.Resources.TechnicianEfficiencyButtonText);
					_technicianEfficiencyReportButton.IconId = ID_REPORT_ICON;
					_technicianEfficiencyReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
					_technicianEfficiencyReportButton.TooltipText = MelriVio.Properties.Resources.TechnicianEfficiencyReportDescription;
				}
				return _technicianEfficiencyReportButton;
			}
			set{
				_technicianEfficiencyReportButton = value;
			}
		}
		public event System.EventHandler TechnicianEfficiencyReportButtonClick;
		/// <summary>
		/// The sender is read through the property. If handlers exist and the button has never been
		/// read, raising this event adds the button to TechnicianReportsGroup as a side effect.
		/// </summary>
		public virtual void OnTechnicianEfficiencyReportButtonClick() {
			if (TechnicianEfficiencyReportButtonClick != null) {
				TechnicianEfficiencyReportButtonClick(TechnicianEfficiencyReportButton, new EventArgs());
			}
		}

		/// <summary>
		/// Created on TechnicianTab the first time this is read, with its id taken from
		/// nextControlId. Every find-group button getter reads this property, so the group exists
		/// before any of its buttons.
		/// </summary>
		public XtremeCommandBars.RibbonGroup FindTechniciansGroup{
			get{
				if(_findTechniciansGroup==null){
					_findTechniciansGroup = TechnicianTab.Groups.AddGroup(MelriVio.Properties.Resources.FindGroupText, nextControlId);
				}
				return _findTechniciansGroup;
			}
			set{
				_findTechniciansGroup = value;
			}
		}
		/// <summary>
		/// On first read, FindTechniciansGroup is created if needed, then the button. No Style is
		/// set here, so the button keeps whatever style addButton gives it, unlike the report and
		/// management buttons.
		/// </summary>
		public XtremeCommandBars.CommandBarButton FindTechnicianButton{
			get{
				if(_findTechnicianButton==null){
					_findTechnicianButton = addButton(FindTechniciansGroup, MelriVio.Properties.Resources.FindButtonText);
					_findTechnicianButton.IconId = ID_FIND_ICON;
				}
				return _findTechnicianButton;
			}
			set{
				_findTechnicianButton = value;
			}
		}
		public event System.EventHandler FindTechnicianButtonClick;
		public virtual void OnFindTechnicianButtonClick() {
			if (FindTechnicianButtonClick != null) {
				FindTechnicianButtonClick(FindTechnicianButton, new EventArgs());
			}
		}

		/// <summary>
		/// Built like FindTechnicianButton but with ID_GOTO_SMALL_ICON. It lands in the same
		/// FindTechniciansGroup.
		/// </summary>
		public XtremeCommandBars.CommandBarButton GoToTechnicianButton{
			get{
				if(_goToTechnicianButton==null){
					_goToTechnicianButton = addButton(FindTechniciansGroup, MelriVio.Properties.Resources.GoToButtonText);
					_goToTechnicianButton.IconId = ID_GOTO_SMALL_ICON;
				}
				return _goToTechnicianButton;
			}
			set{
				_goToTechnicianButton = value;
			}
		}
		public event System.EventHandler GoToTechnicianButtonClick;
		public virtual void OnGoToTechnicianButtonClick() {
			if (GoToTechnicianButtonClick != null) {
				GoToTechnicianButtonClick(GoToTechnicianButton, new EventArgs());
			}
		}

		/// <summary>
		/// Builds a popup rather than a plain button. The same first read also fills the popup's
		/// command bar with three items and stores them in the fields behind the read-only Select…
		/// properties.
		/// </summary>
		public XtremeCommandBars.CommandBarPopup SelectTechnicianButton{
			get{
				if(_selectTechnicianButton==null){
					_selectTechnicianButton = addButtonPopUp(FindTechniciansGroup, MelriVio.Properties.Resources.SelectButtonText);

					// Each item takes its own nextControlId and is added in the order all, none,
					// invert. That order is the order of the items inside the popup's command bar.
					_selectAllTechnicianButton = _selectTechnicianButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, MelriVio.Properties.Resources.SelectAllButtonText, null, null);
					_selectNoneTechnicianButton = _selectTechnicianButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, MelriVio.Properties.Resources.SelectNoneButtonText, null, null);
					_selectInvertedTechnicianButton = _selectTechnicianButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, MelriVio.Properties.Resources.SelectInvertButtonText, null, null);
					// The icon is set only after the three items exist. Later reads skip this
					// whole block because the popup field is already set.
					_selectTechnicianButton.IconId = ID_CURSOR_ICON;
				}
				return _selectTechnicianButton;
			}
			// Replacing the popup here leaves the three item fields pointing at the items of the
			// previous popup. Assigning null makes the next read build a new popup with three new
			// items.
			set{
				_selectTechnicianButton = value;
			}
		}
		public event System.EventHandler SelectTechnicianButtonClick;
		public virtual void OnSelectTechnicianButtonClick() {
			if (SelectTechnicianButtonClick != null) {
				SelectTechnicianButtonClick(SelectTechnicianButton, new EventArgs());
			}
		}

		/// <summary>
		/// This and the next two properties have no setter and no lazy build. They return null
		/// until SelectTechnicianButton has been read at least once.
		/// </summary>
		public XtremeCommandBars.CommandBarControl SelectAllTechnicianButton{
			get{
				return _selectAllTechnicianButton;
			}
		}
		public XtremeCommandBars.CommandBarControl SelectNoneTechnicianButton{
			get{
				return _selectNoneTechnicianButton;
			}
		}
		public XtremeCommandBars.CommandBarControl SelectInvertedTechnicianButton{
			get{
				return _selectInvertedTechnicianButton;
			}
		}
		public event System.EventHandler SelectAllTechnicianButtonClick;
		/// <summary>
		/// The sender is read from a field, not a lazy getter. If SelectTechnicianButton has not
		/// been built yet, handlers receive null, and raising the event creates nothing.
		/// </summary>
		public virtual void OnSelectAllTechnicianButtonClick() {
			if (SelectAllTechnicianButtonClick != null) {
				SelectAllTechnicianButtonClick(SelectAllTechnicianButton, new EventArgs());
			}
		}
		public event System.EventHandler SelectNoneTechnicianButtonClick;
		public virtual void OnSelectNoneTechnicianButtonClick() {
			if (SelectNoneTechnicianButtonClick != null) {
				SelectNoneTechnicianButtonClick(SelectNoneTechnicianButton, new EventArgs());
			}
		}
		public event System.EventHandler SelectInvertedTechnicianButtonClick;
		public virtual void OnSelectInvertedTechnicianButtonClick() {
			if (SelectInvertedTechnicianButtonClick != null) {
				SelectInvertedTechnicianButtonClick(SelectInvertedTechnicianButton, new EventArgs());
			}
		}

		/// <summary>
		/// Last control of FindTechniciansGroup, shown with ID_CLEAR_ICON and no Style override.
		/// </summary>
		public XtremeCommandBars.CommandBarButton ClearFindTechnicianButton{
			get{
				if(_clearFindTechnicianButton==null){
					_clearFindTechnicianButton = addButton(FindTechniciansGroup, MelriVio.Properties.Resources.ClearFindButtonText);
					_clearFindTechnicianButton.IconId = ID_CLEAR_ICON;
				}
				return _clearFindTechnicianButton;
			}
			set{
				_clearFindTechnicianButton = value;
			}
		}
		public event System.EventHandler ClearFindTechnicianButtonClick;
		public virtual void OnClearFindTechnicianButtonClick() {
			if (ClearFindTechnicianButtonClick != null) {
				ClearFindTechnicianButtonClick(FindTechnicianButton, new EventArgs());
			}
		}

		/// <summary>
		/// Inserted into RibbonBar on first read. CommonManagementGroup and ListsManagementGroup
		/// both read this property, so the first read of any management button creates the tab.
		/// </summary>
		public XtremeCommandBars.RibbonTab ManagementTab{
			get{
				if(_managementTab==null){
					_managementTab = RibbonBar.InsertTab(nextControlId, MelriVio.Properties.Resources.ManagementTabText);
				}
				return _managementTab;
			}
			set{
				_managementTab = value;
			}
		}
		public event System.EventHandler ManagementTabClick;
		/// <summary>
		/// The sender is the tab itself. Raising this event with subscribers present inserts the
		/// tab if it has not been read yet.
		/// </summary>
		public virtual void OnManagementTabClick() {
			if (ManagementTabClick != null) {
				ManagementTabClick(ManagementTab, new EventArgs());
			}
		}

		/// <summary>
		/// ControlsGrouping is set to false only when the group is created here. A group assigned
		/// through the setter keeps its own setting.
		/// </summary>
		public XtremeCommandBars.RibbonGroup CommonManagementGroup{
			get{
				if(_commonManagementGroup==null){
					_commonManagementGroup = ManagementTab.Groups.AddGroup(MelriVio.Properties.Resources.CommonGroupText, nextControlId);
					_commonManagementGroup.ControlsGrouping = false;
				}
				return _commonManagementGroup;
			}
			set{
				_commonManagementGroup = value;
			}
		}
		/// <summary>
		/// Example: if nothing has been built, the first read runs three steps. ManagementTab
		/// inserts the tab, CommonManagementGroup adds the group, and addButton adds this button
		/// with the settings icon and large caption-below style.
		/// </summary>
		public XtremeCommandBars.CommandBarButton OptionsManagementButton{
			get{
				if(_optionsManagementButton==null){
					_optionsManagementButton = addButton(CommonManagementGroup, MelriVio.Properties.Resources.OptionsButtonText);
					_optionsManagementButton.IconId = ID_SETTINGS_ICON;
					_optionsManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _optionsManagementButton;
			}
			set{
				_optionsManagementButton = value;
			}
		}
		public event System.EventHandler OptionsManagementButtonClick;
		public virtual void OnOptionsManagementButtonClick() {
			if (OptionsManagementButtonClick != null) {
				OptionsManagementButtonClick(OptionsManagementButton, new EventArgs());
			}
		}
		/// <summary>
		/// Goes into the same CommonManagementGroup as the options button, with the
		/// table-properties icon and the same large style.
		/// </summary>
		public XtremeCommandBars.CommandBarButton CustomFieldsManagementButton{
			get{
				if(_customFieldsManagementButton==null){
					_customFieldsManagementButton = addButton(CommonManagementGroup, MelriVio.Properties.Resources.CustomFieldsButtonText);
					_customFieldsManagementButton.IconId = ID_TABLE_PROPERTIES_ICON;
					_customFieldsManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _customFieldsManagementButton;
			}
			set{
				_customFieldsManagementButton = value;
			}
		}
		public event System.EventHandler CustomFieldsManagementButtonClick;
		public virtual void OnCustomFieldsManagementButtonClick() {
			if (CustomFieldsManagementButtonClick != null) {
				CustomFieldsManagementButtonClick(CustomFieldsManagementButton, new EventArgs());
			}
		}

		/// <summary>
		/// Second group on the management tab. Like the common group, it gets ControlsGrouping set
		/// to false only at creation.
		/// </summary>
		public XtremeCommandBars.RibbonGroup ListsManagementGroup{
			get{
				if(_listsManagementGroup==null){
					_listsManagementGroup = ManagementTab.Groups.AddGroup(MelriVio.Properties.Resources.ListsGroupText, nextControlId);
					_listsManagementGroup.ControlsGrouping = false;
				}
				return _listsManagementGroup;
			}
			set{
				_listsManagementGroup = value;
			}
		}
		/// <summary>
		/// All seven buttons of ListsManagementGroup share ID_TABLE_ICON and the caption-below
		/// style. They differ only in their resource text, so they can be told apart only by
		/// caption.
		/// </summary>
		public XtremeCommandBars.CommandBarButton AdditionalFeeListManagementButton{
			get{
				if(_additionalFeeListManagementButton==null){
					_additionalFeeListManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.AdditionalFeeListButtonText);
					_additionalFeeListManagementButton.IconId = ID_TABLE_ICON;
					_additionalFeeListManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _additionalFeeListManagementButton;
			}
			set{
				_additionalFeeListManagementButton = value;
			}
		}
		public event System.EventHandler AdditionalFeeListManagementButtonClick;
		/// <summary>
		/// The sender is read through the lazy property, so subscribers are handed the button even
		/// if it had not been displayed before this call.
		/// </summary>
		public virtual void OnAdditionalFeeListManagementButtonClick() {
			if (AdditionalFeeListManagementButtonClick != null) {
				AdditionalFeeListManagementButtonClick(AdditionalFeeListManagementButton, new EventArgs());
			}
		}
		public XtremeCommandBars.CommandBarButton CreditCardListManagementButton{
			get{
				if(_creditCardListManagementButton==null){
					_creditCardListManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.CreditCardListButtonText);
					_creditCardListManagementButton.IconId = ID_TABLE_ICON;
					_creditCardListManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _creditCardListManagementButton;
			}
			set{
				_creditCardListManagementButton = value;
			}
		}
		public event System.EventHandler CreditCardListManagementButtonClick;
		public virtual void OnCreditCardListManagementButtonClick() {
			if (CreditCardListManagementButtonClick != null) {
				CreditCardListManagementButtonClick(CreditCardListManagementButton, new EventArgs());
			}
		}
		/// <summary>
		/// The caption comes from CategoriesButtonText, not a sales-specific resource. The Stock
		/// button that follows uses StockCategoriesButtonText.
		/// </summary>
		public XtremeCommandBars.CommandBarButton SalesCategoriesManagementButton{
			get{
				if(_salesCategoriesManagementButton==null){
					_salesCategoriesManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.CategoriesButtonText);
					_salesCategoriesManagementButton.IconId = ID_TABLE_ICON;
					_salesCategoriesManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _salesCategoriesManagementButton;
			}
			set{
				_salesCategoriesManagementButton = value;
			}
		}
		public event System.EventHandler SalesCategoriesManagementButtonClick;
		public virtual void OnSalesCategoriesManagementButtonClick() {
			if (SalesCategoriesManagementButtonClick != null) {
				SalesCategoriesManagementButtonClick(SalesCategoriesManagementButton, new EventArgs());
			}
		}
		public XtremeCommandBars.CommandBarButton StockCategoriesManagementButton{
			get{
				if(_stockCategoriesManagementButton==null){
					_stockCategoriesManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.StockCategoriesButtonText);
					_stockCategoriesManagementButton.IconId = ID_TABLE_ICON;
					_stockCategoriesManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _stockCategoriesManagementButton;
			}
			set{
				_stockCategoriesManagementButton = value;
			}
		}
		public event System.EventHandler StockCategoriesManagementButtonClick;
		public virtual void OnStockCategoriesManagementButtonClick() {
			if (StockCategoriesManagementButtonClick != null) {
				StockCategoriesManagementButtonClick(StockCategoriesManagementButton, new EventArgs());
			}
		}
		/// <summary>
		/// Same pattern as the other list buttons. A first read creates ListsManagementGroup and
		/// ManagementTab if needed before adding the button.
		/// </summary>
		public XtremeCommandBars.CommandBarButton TaxProfileListManagementButton{
			get{
				if(_taxProfileListManagementButton==null){
					_taxProfileListManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.TaxProfileListButtonText);
					_taxProfileListManagementButton.IconId = ID_TABLE_ICON;
					_taxProfileListManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _taxProfileListManagementButton;
			}
			set{
				_taxProfileListManagementButton = value;
			}
		}
		public event System.EventHandler TaxProfileListManagementButtonClick;
		public virtual void OnTaxProfileListManagementButtonClick() {
			if (TaxProfileListManagementButtonClick != null) {
				TaxProfileListManagementButtonClick(TaxProfileListManagementButton, new EventArgs());
			}
		}
		/// <summary>
		/// Same pattern as the other list buttons, captioned from UserListButtonText.
		/// </summary>
		public XtremeCommandBars.CommandBarButton UserListManagementButton{
			get{
				if(_userListManagementButton==null){
					_userListManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.UserListButtonText);
					_userListManagementButton.IconId = ID_TABLE_ICON;
					_userListManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _userListManagementButton;
			}
			set{
				_userListManagementButton = value;
			}
		}
		public event System.EventHandler UserListManagementButtonClick;
		public virtual void OnUserListManagementButtonClick() {
			if (UserListManagementButtonClick != null) {
				UserListManagementButtonClick(UserListManagementButton, new EventArgs());
			}
		}
		/// <summary>
		/// Last button of the lists group. Assigning null through its setter and reading it again
		/// adds a second labour button to the group, because the earlier button is never removed.
		/// </summary>
		public XtremeCommandBars.CommandBarButton LabourListManagementButton{
			get{
				if(_labourListManagementButton==null){
					_labourListManagementButton = addButton(ListsManagementGroup, MelriVio.Properties.Resources.LabourListButtonText);
					_labourListManagementButton.IconId = ID_TABLE_ICON;
					_labourListManagementButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
				}
				return _labourListManagementButton;
			}
			set{
				_labourListManagementButton = value;
			}
		}
		public event System.EventHandler LabourListManagementButtonClick;
		/// <summary>
		/// The sender is the labour button, created on demand if subscribers exist and it has not
		/// yet been read.
		/// </summary>
		public virtual void OnLabourListManagementButtonClick() {
			if (LabourListManagementButtonClick != null) {
				LabourListManagementButtonClick(LabourListManagementButton, new EventArgs());
			}
		}
	}
}
