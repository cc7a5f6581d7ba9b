/*
 * Builds the ribbon controls for the lists, tasks and reports groups of the management tab, the
 * entity tab with its groups and action buttons, and two quick access toolbar buttons, and gives
 * each clickable control an event plus a method that raises it. Each getter creates its control
 * only while its backing field is null and caches it, so reading a button property first reads its
 * group, which in turn reads the tab the group belongs to. The order in which properties are first
 * read therefore sets the order in which controls are added to the ribbon. Every tab, group and
 * quick access control created here takes nextControlId at creation, and the On...Click methods
 * pass the control property as sender, so raising one also creates that control if it does not
 * exist yet.
 */
using System;
using System.Windows.Forms;
using XtremeCommandBars;

namespace MelriVio
{
	public partial class RibbonBarWrapper
	{        
        #region Lists management code
        /// <summary>
        /// Adds a large button to ListsManagementGroup the first time it is read, and returns the
        /// same cached instance on later reads. Assigning null through the setter makes the next
        /// read add a new button instead of reusing the old one. An instance assigned through the
        /// setter is returned as is and never gets the icon or style set below.
        /// </summary>
        public CommandBarButton RoleListManagementButton
        {
            set { _roleListManagementButton = value; }
            get
            {
                if (_roleListManagementButton == null)
                {
                    // This block runs only while the field is null, so IconId and Style are
                    // applied once. addButton receives the target group and the caption from
                    // resources.
                    _roleListManagementButton = addButton(ListsManagementGroup, Properties.Resources.RoleListButtonText );
                    _roleListManagementButton.IconId = ID_TABLE_ICON;
                    _roleListManagementButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _roleListManagementButton;
            }
        }

        public event EventHandler RoleListManagementButtonClick;
        /// <summary>
        /// Raises RoleListManagementButtonClick with the button as sender and fresh empty
        /// EventArgs, and does nothing when there are no subscribers. Because the sender is read
        /// through the property, calling this before the button exists adds it to the lists group
        /// first.
        /// </summary>
        public virtual void OnRoleListManagementButtonClick()
        {
            if (RoleListManagementButtonClick != null)
            {
                RoleListManagementButtonClick (RoleListManagementButton, new EventArgs());
            }
        }
        
        /// <summary>
        /// Follows the same lazy pattern and uses the same table icon as RoleListManagementButton.
        /// Both go into ListsManagementGroup, so whichever property is read first sits first in
        /// that group.
        /// </summary>
        public CommandBarButton PaidOutListManagementButton
        {
            set { _paidOutListManagementButton = value; }
            get
            {
                if (_paidOutListManagementButton == null)
                {
                    _paidOutListManagementButton = addButton(ListsManagementGroup, Properties.Resources.PaidOutListButtonText);
                    _paidOutListManagementButton.IconId = ID_TABLE_ICON;
                    _paidOutListManagementButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _paidOutListManagementButton;
            }
        }

        public event EventHandler PaidOutListManagementButtonClick;
        /// <summary>
        /// Raises PaidOutListManagementButtonClick with the button as sender, and is a no-op
        /// without subscribers. Reading the sender creates the button if needed.
        /// </summary>
        public virtual void OnPaidOutListManagementButtonClick()
        {
            if (PaidOutListManagementButtonClick != null)
            {
                PaidOutListManagementButtonClick(PaidOutListManagementButton, new EventArgs());
            }
        }	
        #endregion

        #region Tasks management code

        /// <summary>
        /// Added to ManagementTab on first read, with the caption from resources and nextControlId
        /// as its id. The three task buttons below all read this property, so whichever of them is
        /// read first also creates the group.
        /// </summary>
        public RibbonGroup TasksManagementGroup
        {
            set { _tasksManagementGroup = value; }
            get
            {
                if (_tasksManagementGroup == null)
                {
                    _tasksManagementGroup = ManagementTab.Groups.AddGroup(Properties.Resources.TasksGroupText, nextControlId);
                    // ControlsGrouping is switched off only when the group is created here. A
                    // group assigned through the setter keeps its own setting.
                    _tasksManagementGroup.ControlsGrouping = false;
                }

                return _tasksManagementGroup;
            }
        }

        /// <summary>
        /// Shares ID_PRICE_CHANGE_ICON with StockItemPriceChangeButton, so on the ribbon the two
        /// differ only by caption. It is created in TasksManagementGroup, and that group is created
        /// on the way if needed.
        /// </summary>
        public CommandBarButton LabourPriceChangeButton
        {
            set { _labourPriceChangeButton = value; }
            get
            {
                if (_labourPriceChangeButton == null)
                {
                    _labourPriceChangeButton = addButton(TasksManagementGroup, Properties.Resources.LabourPriceChangeButtonText);
                    _labourPriceChangeButton.IconId = ID_PRICE_CHANGE_ICON;
                    _labourPriceChangeButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _labourPriceChangeButton;
            }
        }

        public event EventHandler LabourPriceChangeButtonClick;
        /// <summary>
        /// Raises LabourPriceChangeButtonClick with the button as sender. Nothing happens when no
        /// handler is attached.
        /// </summary>
        public virtual void OnLabourPriceChangeButtonClick()
        {
            if (LabourPriceChangeButtonClick != null)
            {
                LabourPriceChangeButtonClick(LabourPriceChangeButton, new EventArgs());
            }
        }
        
        /// <summary>
        /// Added to TasksManagementGroup with the price change icon. Its position among the task
        /// buttons depends on when this property is first read relative to the other two.
        /// </summary>
        public CommandBarButton StockItemPriceChangeButton
        {
            set { _stockItemPriceChangeButton = value; }
            get
            {
                if (_stockItemPriceChangeButton == null)
                {
                    _stockItemPriceChangeButton = addButton(TasksManagementGroup, Properties.Resources.StockItemsPriceChangeButtonText);
                    _stockItemPriceChangeButton.IconId = ID_PRICE_CHANGE_ICON;
                    _stockItemPriceChangeButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _stockItemPriceChangeButton;
            }
        }

        public event EventHandler StockItemPriceChangeButtonClick;
        /// <summary>
        /// Raises StockItemPriceChangeButtonClick with the button as sender, creating the button
        /// first if it has not been read yet.
        /// </summary>
        public virtual void OnStockItemPriceChangeButtonClick()
        {
            if (StockItemPriceChangeButtonClick != null)
            {
                StockItemPriceChangeButtonClick(StockItemPriceChangeButton, new EventArgs());
            }
        }
        
        /// <summary>
        /// The only button in this file given ID_PAYMENT_ICON. It joins the other task buttons in
        /// TasksManagementGroup.
        /// </summary>
        public CommandBarButton BalanceForwardButton
        {
            set { _balanceForwardButton = value; }
            get
            {
                if (_balanceForwardButton == null)
                {
                    _balanceForwardButton = addButton(TasksManagementGroup, Properties.Resources.BalanceForwardButtonText);
                    _balanceForwardButton.IconId = ID_PAYMENT_ICON;
                    _balanceForwardButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _balanceForwardButton;
            }
        }

        public event EventHandler BalanceForwardButtonClick;
        /// <summary>
        /// Raises BalanceForwardButtonClick with the button as sender, and is a no-op without
        /// subscribers.
        /// </summary>
        public virtual void OnBalanceForwardButtonClick()
        {
            if (BalanceForwardButtonClick != null)
            {
                BalanceForwardButtonClick(BalanceForwardButton, new EventArgs());
            }
        }		
        #endregion

        #region Management Reports code

        /// <summary>
        /// Added to ManagementTab on first read. Unlike the tasks, new and actions groups, its
        /// ControlsGrouping is not changed here.
        /// </summary>
        public RibbonGroup ManagementReportsGroup
        {
            set { _managementReportsGroup = value; }
            get
            {
                if (_managementReportsGroup == null)
                {
                    _managementReportsGroup = ManagementTab.Groups.AddGroup(Properties.Resources.ReportsGroupText, nextControlId);
                }

                return _managementReportsGroup;
            }
        }

        /// <summary>
        /// Report buttons differ from the other ribbon buttons in this file by also taking
        /// TooltipText from a matching description resource. Like the icon and style, the tooltip
        /// is set once, at creation.
        /// </summary>
        public CommandBarButton ManagementSalesCategoryListReportButton
        {
            set { _managementSalesCategoryListReportButton = value; }
            get
            {
                if (_managementSalesCategoryListReportButton == null)
                {
                    _managementSalesCategoryListReportButton = addButton(ManagementReportsGroup, Properties.Resources.ManagementSalesCategoryListButtonText);
                    // All six report buttons use ID_REPORT_ICON. Changing it here alone
                    // would make this button differ from the others.
                    _managementSalesCategoryListReportButton.IconId = ID_REPORT_ICON;
                    _managementSalesCategoryListReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _managementSalesCategoryListReportButton.TooltipText = Properties.Resources.ManagementSalesCategoryListReportDescription;
                }

                return _managementSalesCategoryListReportButton;
            }
        }

        public event EventHandler ManagementSalesCategoryListReportButtonClick;
        /// <summary>
        /// Raises ManagementSalesCategoryListReportButtonClick with the button as sender. Reading
        /// the sender adds the button to the reports group if it is not there yet.
        /// </summary>
        public virtual void OnManagementSalesCategoryListReportButtonClick()
        {
            if (ManagementSalesCategoryListReportButtonClick != null)
            {
                ManagementSalesCategoryListReportButtonClick(ManagementSalesCategoryListReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Same report pattern: shared report icon, large style and a description tooltip from
        /// resources, all added to ManagementReportsGroup.
        /// </summary>
        public CommandBarButton ManagementReconciliationReportButton
        {
            set { _managementReconciliationReportButton = value; }
            get
            {
                if (_managementReconciliationReportButton == null)
                {
                    _managementReconciliationReportButton = addButton(ManagementReportsGroup, Properties.Resources.ManagementReconciliationButtonText);
                    _managementReconciliationReportButton.IconId = ID_REPORT_ICON;
                    _managementReconciliationReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _managementReconciliationReportButton.TooltipText = Properties.Resources.ManagementReconciliationReportDescription;
                }

                return _managementReconciliationReportButton;
            }
        }

        public event EventHandler ManagementReconciliationReportButtonClick;
        /// <summary>
        /// Raises ManagementReconciliationReportButtonClick with the button as sender, or does
        /// nothing when there are no handlers.
        /// </summary>
        public virtual void OnManagementReconciliationReportButtonClick()
        {
            if (ManagementReconciliationReportButtonClick != null)
            {
                ManagementReconciliationReportButtonClick(ManagementReconciliationReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Created in ManagementReportsGroup on first read, with its own description resource as
        /// the tooltip.
        /// </summary>
        public CommandBarButton ManagementInspectionsDueReportButton
        {
            set { _managementInspectionsDueReportButton = value; }
            get
            {
                if (_managementInspectionsDueReportButton == null)
                {
                    _managementInspectionsDueReportButton = addButton(ManagementReportsGroup, Properties.Resources.ManagementInspectionsDueButtonText);
                    _managementInspectionsDueReportButton.IconId = ID_REPORT_ICON;
                    _managementInspectionsDueReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _managementInspectionsDueReportButton.TooltipText = Properties.Resources.ManagementInspectionsDueReportDescription;
                }

                return _managementInspectionsDueReportButton;
            }
        }

        public event EventHandler ManagementInspectionsDueReportButtonClick;
        /// <summary>
        /// Raises ManagementInspectionsDueReportButtonClick with the button as sender.
        /// </summary>
        public virtual void OnManagementInspectionsDueReportButtonClick()
        {
            if (ManagementInspectionsDueReportButtonClick != null)
            {
                ManagementInspectionsDueReportButtonClick(ManagementInspectionsDueReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Report button with the shared report icon and a tooltip from
        /// ManagementLabourCodeListReportDescription.
        /// </summary>
        public CommandBarButton ManagementLabourCodeListReportButton
        {
            set { _managementLabourCodeListReportButton = value; }
            get
            {
                if (_managementLabourCodeListReportButton == null)
                {
                    _managementLabourCodeListReportButton = addButton(ManagementReportsGroup, Properties.Resources.ManagementLabourCodeListButtonText);
                    _managementLabourCodeListReportButton.IconId = ID_REPORT_ICON;
                    _managementLabourCodeListReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _managementLabourCodeListReportButton.TooltipText = Properties.Resources.ManagementLabourCodeListReportDescription;
                }

                return _managementLabourCodeListReportButton;
            }
        }

        public event EventHandler ManagementLabourCodeListReportButtonClick;
        /// <summary>
        /// Raises ManagementLabourCodeListReportButtonClick with the button as sender, creating the
        /// button first if needed.
        /// </summary>
        public virtual void OnManagementLabourCodeListReportButtonClick()
        {
            if (ManagementLabourCodeListReportButtonClick != null)
            {
                ManagementLabourCodeListReportButtonClick(ManagementLabourCodeListReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Report button whose caption and tooltip come from the unresolved attention items
        /// resources.
        /// </summary>
        public CommandBarButton ManagementUnresolvedAttentionItemsReportButton
        {
            set { _managementUnresolvedAttentionItemsReportButton = value; }
            get
            {
                if (_managementUnresolvedAttentionItemsReportButton == null)
                {
                    _managementUnresolvedAttentionItemsReportButton = addButton(ManagementReportsGroup, Properties.Resources.ManagementUnresolvedAttentionItemsButtonText);
                    _managementUnresolvedAttentionItemsReportButton.IconId = ID_REPORT_ICON;
                    _managementUnresolvedAttentionItemsReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _managementUnresolvedAttentionItemsReportButton.TooltipText = Properties.Resources.ManagementUnresolvedAttentionItemsReportDescription;
                }

                return _managementUnresolvedAttentionItemsReportButton;
            }
        }

        public event EventHandler ManagementUnresolvedAttentionItemsReportButtonClick;
        /// <summary>
        /// Raises ManagementUnresolvedAttentionItemsReportButtonClick with the button as sender.
        /// </summary>
        public virtual void OnManagementUnresolvedAttentionItemsReportButtonClick()
        {
            if (ManagementUnresolvedAttentionItemsReportButtonClick != null)
            {
                ManagementUnresolvedAttentionItemsReportButtonClick(ManagementUnresolvedAttentionItemsReportButton, new EventArgs());
            }
        }
        
        /// <summary>
        /// The sixth button in ManagementReportsGroup. Like the others, it is placed according to
        /// when its property is first read.
        /// </summary>
        public CommandBarButton ManagementVoidsReportButton
        {
            set { _managementVoidsReportButton = value; }
            get
            {
                if (_managementVoidsReportButton == null)
                {
                    _managementVoidsReportButton = addButton(ManagementReportsGroup, Properties.Resources.ManagementVoidsButtonText);
                    _managementVoidsReportButton.IconId = ID_REPORT_ICON;
                    _managementVoidsReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _managementVoidsReportButton.TooltipText = Properties.Resources.ManagementVoidsReportDescription;
                }

                return _managementVoidsReportButton;
            }
        }

        public event EventHandler ManagementVoidsReportButtonClick;
        /// <summary>
        /// Raises ManagementVoidsReportButtonClick with the button as sender, or does nothing when
        /// there are no subscribers.
        /// </summary>
        public virtual void OnManagementVoidsReportButtonClick()
        {
            if (ManagementVoidsReportButtonClick != null)
            {
                ManagementVoidsReportButtonClick(ManagementVoidsReportButton, new EventArgs());
            }
        }
        #endregion
        
        #region Entity Tab code

        /// <summary>
        /// Inserted into RibbonBar on first read, with nextControlId as the first InsertTab
        /// argument and the caption from resources. NewEntityGroup and ActionsEntityGroup both read
        /// this property, so the tab appears as soon as either group is first read.
        /// </summary>
        public RibbonTab EntityTab
        {
            set { _entityTab = value; }
            get
            {
                if (_entityTab == null)
                {
                    _entityTab = RibbonBar.InsertTab(nextControlId, Properties.Resources.EntityTabText);
                }

                return _entityTab;
            }
        }

        public event EventHandler EntityTabClick;
        /// <summary>
        /// Raises EntityTabClick with the tab as sender. Because it reads EntityTab, calling this
        /// before the tab exists inserts it first.
        /// </summary>
        public virtual void OnEntityTabClick()
        {
            if (EntityTabClick != null)
            {
                EntityTabClick(EntityTab, new EventArgs());
            }
        }

        /// <summary>
        /// Added to EntityTab with ControlsGrouping switched off, like the actions group. The New,
        /// Save and Close, and Delete buttons below go into ActionsEntityGroup, not this group.
        /// </summary>
        public RibbonGroup NewEntityGroup
        {
            set { _newEntityGroup = value; }
            get
            {
                if (_newEntityGroup == null)
                {
                    _newEntityGroup = EntityTab.Groups.AddGroup(Properties.Resources.NewGroupText, nextControlId);
                    _newEntityGroup.ControlsGrouping = false;
                }

                return _newEntityGroup;
            }
        }

        /// <summary>
        /// Holds the entity action buttons, which are added in the order their properties are first
        /// read. For example, reading SaveAndCloseEntityButton, then DeleteEntityButton, then
        /// NewEntityButton places New last.
        /// </summary>
        public RibbonGroup ActionsEntityGroup
        {
            set { _actionsEntityGroup = value; }
            get
            {
                if (_actionsEntityGroup == null)
                {
                    _actionsEntityGroup = EntityTab.Groups.AddGroup(Properties.Resources.ActionsGroupText, nextControlId);
                    _actionsEntityGroup.ControlsGrouping = false;
                }

                return _actionsEntityGroup;
            }
        }

        /// <summary>
        /// Large Save and Close button in ActionsEntityGroup with ID_SAVE_AND_CLOSE_ICON. It is
        /// created, along with its group and EntityTab if needed, on first read.
        /// </summary>
        public CommandBarButton SaveAndCloseEntityButton 
        {
            set { _saveAndCloseEntityButton = value; }
            get
            {
                if (_saveAndCloseEntityButton == null)
                {
                    _saveAndCloseEntityButton = addButton(ActionsEntityGroup, Properties.Resources.SaveAndCloseButtonText);
                    _saveAndCloseEntityButton.IconId = ID_SAVE_AND_CLOSE_ICON;
                    _saveAndCloseEntityButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _saveAndCloseEntityButton;
            }
        }

        public event EventHandler SaveAndCloseEntityButtonClick;
        /// <summary>
        /// Raises SaveAndCloseEntityButtonClick with the button as sender, and is a no-op without
        /// subscribers.
        /// </summary>
        public virtual void OnSaveAndCloseEntityButtonClick()
        {
            if (SaveAndCloseEntityButtonClick != null)
            {
                SaveAndCloseEntityButtonClick(SaveAndCloseEntityButton, new EventArgs());
            }
        }

        /// <summary>
        /// The Delete button uses ID_DELETE_ICON, a named constant like its neighbours.
        /// </summary>
        public CommandBarButton DeleteEntityButton 
        {
            set { _deleteEntityButton = value; }
            // Created once in ActionsEntityGroup. An instance assigned through the setter is
            // returned unchanged.
            get
            {
                if (_deleteEntityButton == null)
                {
                    _deleteEntityButton = addButton(ActionsEntityGroup, Properties.Resources.DeleteButtonText);
                    _deleteEntityButton.IconId = ID_DELETE_ICON;
                    _deleteEntityButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _deleteEntityButton;
            }
        }

        public event EventHandler DeleteEntityButtonClick;
        /// <summary>
        /// Raises DeleteEntityButtonClick with the button as sender, creating the button first if
        /// it has not been read yet.
        /// </summary>
        public virtual void OnDeleteEntityButtonClick()
        {
            if (DeleteEntityButtonClick != null)
            {
                DeleteEntityButtonClick(DeleteEntityButton, new EventArgs());
            }
        }
        
        /// <summary>
        /// Despite its name, this button is placed in ActionsEntityGroup rather than
        /// NewEntityGroup. It uses ID_NEW_GENERIC_ICON.
        /// </summary>
        public CommandBarButton NewEntityButton 
        {
            set { _newEntityButton = value; }
            get
            {
                if (_newEntityButton == null)
                {
                    _newEntityButton = addButton(ActionsEntityGroup, Properties.Resources.NewButtonText);
                    _newEntityButton.IconId = ID_NEW_GENERIC_ICON;
                    _newEntityButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }

                return _newEntityButton;
            }
        }

        public event EventHandler NewEntityButtonClick;
        /// <summary>
        /// Raises NewEntityButtonClick with the button as sender.
        /// </summary>
        public virtual void OnNewEntityButtonClick()
        {
            if (NewEntityButtonClick != null)
            {
                NewEntityButtonClick(NewEntityButton, new EventArgs());
            }
        }

        #endregion
        
        #region Quick Access Toolbar Code

        /// <summary>
        /// Added through RibbonBar.QuickAccessControls as a plain xtpControlButton and typed as
        /// CommandBarControl, so only IconId is set here and no button style is applied. The
        /// caption is a literal rather than a resource string, and its ampersand marks S as the
        /// keyboard mnemonic.
        /// </summary>
        public CommandBarControl SaveQuickAccessButton
        {
            set { _saveQuickAccessButton = value; }
            get
            {
                if (_saveQuickAccessButton == null)
                {
                    _saveQuickAccessButton = RibbonBar.QuickAccessControls.Add(XTPControlType.xtpControlButton, nextControlId, "&Save", false, false);
                    _saveQuickAccessButton.IconId = ID_SAVE_SMALL_ICON;
                }

                return _saveQuickAccessButton;
            }
        }

        public event EventHandler SaveQuickAccessButtonClick;
        /// <summary>
        /// Raises SaveQuickAccessButtonClick with the quick access control as sender. Reading the
        /// sender adds the control to the toolbar if it is not there yet.
        /// </summary>
        public virtual void OnSaveQuickAccessButtonClick()
        {
            if (SaveQuickAccessButtonClick != null)
            {
                SaveQuickAccessButtonClick(SaveQuickAccessButton, new EventArgs());
            }
        }

        /// <summary>
        /// Built the same way as SaveQuickAccessButton, with a literal caption whose ampersand
        /// marks P as the mnemonic, plus the small print icon.
        /// </summary>
        public CommandBarControl PrintQuickAccessButton 
        {
            set { _printQuickAccessButton = value; }
            get
            {
                if (_printQuickAccessButton == null)
                {
                    _printQuickAccessButton = RibbonBar.QuickAccessControls.Add(XTPControlType.xtpControlButton, nextControlId, "&Print", false, false);
                    _printQuickAccessButton.IconId = ID_PRINT_SMALL_ICON;
                }

                return _printQuickAccessButton;
            }
        }
        
        public event EventHandler PrintQuickAccessButtonClick;
        /// <summary>
        /// Raises PrintQuickAccessButtonClick with the control as sender, or does nothing when
        /// there are no handlers.
        /// </summary>
        public virtual void OnPrintQuickAccessButtonClick()
        {
            if (PrintQuickAccessButtonClick != null)
            {
                PrintQuickAccessButtonClick(PrintQuickAccessButton, new EventArgs());
            }
        }

        #endregion
	}
}
