#pragma warning disable 1591
namespace MelriVio
{
    using XtremeCommandBars;
    using MelriVio.Data;
    using MelriVio.Properties;
    using System.Windows.Forms.DataVisualization.Charting;
    using System;
    using System.Windows.Forms;

    public partial class RibbonBarWrapper
    {
        public RibbonGroup CommonSuppliersGroup
        {
            get
            {
                if (null == _commonSuppliersGroup)
                {
                    _commonSuppliersGroup = SuppliersTab.Groups.AddGroup(Resources.CommonGroupText, nextControlId);
                    _commonSuppliersGroup.ControlsGrouping = false;
                }
                return _commonSuppliersGroup;
            }
            set { _commonSuppliersGroup = value; }
        }

        public CommandBarButton NewSupplierButton
        {
            get
            {
                if (null == _newSupplierButton)
                {
                    _newSupplierButton = addButton(CommonSuppliersGroup, Resources.NewSupplierButtonText);
                    _newSupplierButton.IconId = ID_NEW_SUPPLIER_ICON;
                    _newSupplierButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _newSupplierButton;
            }
            set { _newSupplierButton = value; }
        }

        public event System.EventHandler NewSupplierButtonClick;

        public virtual void OnNewSupplierButtonClick()
        {
            if (null != NewSupplierButtonClick)
            {
                NewSupplierButtonClick(NewSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarButton OpenSupplierButton
        {
            get
            {
                if (null == _openSupplierButton)
                {
                    _openSupplierButton = addButton(CommonSuppliersGroup, Resources.OpenButtonText);
                    _openSupplierButton.IconId = ID_OPEN_ICON;
                }
                return _openSupplierButton;
            }
            set { _openSupplierButton = value; }
        }

        public event System.EventHandler OpenSupplierButtonClick;

        public virtual void OnOpenSupplierButtonClick()
        {
            if (null != OpenSupplierButtonClick)
            {
                OpenSupplierButtonClick(OpenSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarButton DeleteSupplierButton
        {
            get
            {
                if (null == _deleteSupplierButton)
                {
                    _deleteSupplierButton = addButton(CommonSuppliersGroup, Resources.DeleteButtonText);
                    _deleteSupplierButton.IconId = ID_DELETE_ICON;
                    _deleteSupplierButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _deleteSupplierButton;
            }
            set { _deleteSupplierButton = value; }
        }

        public event System.EventHandler DeleteSupplierButtonClick;

        public virtual void OnDeleteSupplierButtonClick()
        {
            if (null != DeleteSupplierButtonClick)
            {
                DeleteSupplierButtonClick(DeleteSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarButton RefreshSuppliersButton
        {
            get
            {
                if (null == _refreshSuppliersButton)
                {
                    _refreshSuppliersButton = addButton(CommonSuppliersGroup, Resources.RefreshButtonText);
                    _refreshSuppliersButton.IconId = ID_REFRESH_ICON;
                }
                return _refreshSuppliersButton;
            }
            set { _refreshSuppliersButton = value; }
        }

        public event System.EventHandler RefreshSuppliersButtonClick;

        public virtual void OnRefreshSuppliersButtonClick()
        {
            if (null != RefreshSuppliersButtonClick)
            {
                RefreshSuppliersButtonClick(RefreshSuppliersButton, new System.EventArgs());
            }
        }

        public RibbonGroup DisplaySuppliersGroup
        {
            get
            {
                if (null == _displaySuppliersGroup)
                {
                    _displaySuppliersGroup = SuppliersTab.Groups.AddGroup(Resources.DisplayGroupText, nextControlId);
                }
                return _displaySuppliersGroup;
            }
            set { _displaySuppliersGroup = value; }
        }

        public CommandBarButton DisplaySuppliersShowAllButton
        {
            get
            {
                if (null == _displaySuppliersShowAllButton)
                {
                    _displaySuppliersShowAllButton = addButton(DisplaySuppliersGroup, Resources.AllButtonText);
                    _displaySuppliersShowAllButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displaySuppliersShowAllButton;
            }
            set { _displaySuppliersShowAllButton = value; }
        }

        public event System.EventHandler DisplaySuppliersShowAllButtonClick;

        public virtual void OnDisplaySuppliersShowAllButtonClick()
        {
            if (null != DisplaySuppliersShowAllButtonClick)
            {
                DisplaySuppliersShowAllButtonClick(DisplaySuppliersShowAllButton, new System.EventArgs());
            }
        }

        public CommandBarButton DisplaySuppliersShowActiveButton
        {
            get
            {
                if (null == _displaySuppliersShowActiveButton)
                {
                    _displaySuppliersShowActiveButton = addButton(DisplaySuppliersGroup, Resources.ActiveButtonText);
                    _displaySuppliersShowActiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displaySuppliersShowActiveButton;
            }
            set { _displaySuppliersShowActiveButton = value; }
        }

        public event System.EventHandler DisplaySuppliersShowActiveButtonClick;

        public virtual void OnDisplaySuppliersShowActiveButtonClick()
        {
            if (null != DisplaySuppliersShowActiveButtonClick)
            {
                DisplaySuppliersShowActiveButtonClick(DisplaySuppliersShowActiveButton, new System.EventArgs());
            }
        }

        public CommandBarButton DisplaySuppliersShowInactiveButton
        {
            get
            {
                if (null == _displaySuppliersShowInactiveButton)
                {
                    _displaySuppliersShowInactiveButton = addButton(DisplaySuppliersGroup, Resources.InactiveButtonText);
                    _displaySuppliersShowInactiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displaySuppliersShowInactiveButton;
            }
            set { _displaySuppliersShowInactiveButton = value; }
        }

        public event System.EventHandler DisplaySuppliersShowInactiveButtonClick;

        public virtual void OnDisplaySuppliersShowInactiveButtonClick()
        {
            if (null != DisplaySuppliersShowInactiveButtonClick)
            {
                DisplaySuppliersShowInactiveButtonClick(DisplaySuppliersShowInactiveButton, new System.EventArgs());
            }
        }

        public RibbonGroup SupplierReportsGroup
        {
            get
            {
                if (null == _supplierReportsGroup)
                {
                    _supplierReportsGroup = SuppliersTab.Groups.AddGroup(Resources.ReportsGroupText, nextControlId);
                }
                return _supplierReportsGroup;
            }
            set { _supplierReportsGroup = value; }
        }

        public CommandBarButton SupplierListReportButton
        {
            get
            {
                if (null == _supplierListReportButton)
                {
                    _supplierListReportButton = addButton(SupplierReportsGroup, Resources.SupplierListButtonText);
                    _supplierListReportButton.IconId = ID_REPORT_ICON;
                    _supplierListReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _supplierListReportButton.TooltipText = Resources.SupplierListReportDescription;
                }
                return _supplierListReportButton;
            }
            set { _supplierListReportButton = value; }
        }

        public event System.EventHandler SupplierListReportButtonClick;

        public virtual void OnSupplierListReportButtonClick()
        {
            if (null != SupplierListReportButtonClick)
            {
                SupplierListReportButtonClick(SupplierListReportButton, new System.EventArgs());
            }
        }

        public RibbonGroup FindSuppliersGroup
        {
            get
            {
                if (null == _findSuppliersGroup)
                {
                    _findSuppliersGroup = SuppliersTab.Groups.AddGroup(Resources.FindGroupText, nextControlId);
                }
                return _findSuppliersGroup;
            }
            set { _findSuppliersGroup = value; }
        }

        public CommandBarButton FindSupplierButton
        {
            get
            {
                if (null == _findSupplierButton)
                {
                    _findSupplierButton = addButton(FindSuppliersGroup, Resources.FindButtonText);
                    _findSupplierButton.IconId = ID_FIND_ICON;
                }
                return _findSupplierButton;
            }
            set { _findSupplierButton = value; }
        }

        public event System.EventHandler FindSupplierButtonClick;

        public virtual void OnFindSupplierButtonClick()
        {
            if (null != FindSupplierButtonClick)
            {
                FindSupplierButtonClick(FindSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarButton GoToSupplierButton
        {
            get
            {
                if (null == _goToSupplierButton)
                {
                    _goToSupplierButton = addButton(FindSuppliersGroup, Resources.GoToButtonText);
                    _goToSupplierButton.IconId = ID_GOTO_SMALL_ICON;
                }
                return _goToSupplierButton;
            }
            set { _goToSupplierButton = value; }
        }

        public event System.EventHandler GoToSupplierButtonClick;

        public virtual void OnGoToSupplierButtonClick()
        {
            if (null != GoToSupplierButtonClick)
            {
                GoToSupplierButtonClick(GoToSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarPopup SelectSupplierButton
        {
            get
            {
                if (null == _selectSupplierButton)
                {
                    _selectSupplierButton = addButtonPopUp(FindSuppliersGroup, Resources.SelectButtonText);

                    _selectAllSupplierButton = _selectSupplierButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Resources.SelectAllButtonText);

                    _selectNoneSupplierButton = _selectSupplierButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Resources.SelectNoneButtonText);

                    _selectInvertedSupplierButton = _selectSupplierButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Resources.SelectInvertButtonText);

                    _selectSupplierButton.IconId = ID_CURSOR_ICON;
                }

                return _selectSupplierButton;
            }
            set { _selectSupplierButton = value; }
        }

        public event System.EventHandler SelectSupplierButtonClick;

        public virtual void OnSelectSupplierButtonClick()
        {
            if (null != SelectSupplierButtonClick)
            {
                SelectSupplierButtonClick(SelectSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarControl SelectAllSupplierButton
        {
            get
            {
                return _selectAllSupplierButton;
            }
        }

        public CommandBarControl SelectNoneSupplierButton
        {
            get
            {
                return _selectNoneSupplierButton;
            }
        }

        public CommandBarControl SelectInvertedSupplierButton
        {
            get
            {
                return _selectInvertedSupplierButton;
            }
        }

        public event System.EventHandler SelectAllSupplierButtonClick;

        public virtual void OnSelectAllSupplierButtonClick()
        {
            if (null != SelectAllSupplierButtonClick)
            {
                SelectAllSupplierButtonClick(SelectAllSupplierButton, new System.EventArgs());
            }
        }

        public event System.EventHandler SelectNoneSupplierButtonClick;

        public virtual void OnSelectNoneSupplierButtonClick()
        {
            if (null != SelectNoneSupplierButtonClick)
            {
                SelectNoneSupplierButtonClick(SelectNoneSupplierButton, new System.EventArgs());
            }
        }

        public event System.EventHandler SelectInvertedSupplierButtonClick;

        public virtual void OnSelectInvertedSupplierButtonClick()
        {
            if (null != SelectInvertedSupplierButtonClick)
            {
                SelectInvertedSupplierButtonClick(SelectInvertedSupplierButton, new System.EventArgs());
            }
        }

        public CommandBarButton ClearFindSupplierButton
        {
            get
            {
                if (null == _clearFindSupplierButton)
                {
                    _clearFindSupplierButton = addButton(FindSuppliersGroup, Resources.ClearFindButtonText);
                    _clearFindSupplierButton.IconId = ID_CLEAR_ICON;
                }
                return _clearFindSupplierButton;
            }
            set { _clearFindSupplierButton = value; }
        }

        public event System.EventHandler ClearFindSupplierButtonClick;

        public virtual void OnClearFindSupplierButtonClick()
        {
            if (null != ClearFindSupplierButtonClick)
            {
                ClearFindSupplierButtonClick(FindSupplierButton, new System.EventArgs());
            }
        }

        public RibbonTab StockItemsTab
        {
            get
            {
                if (null == _stockItemsTab)
                {
                    _stockItemsTab = RibbonBar.InsertTab(nextControlId, Resources.StockTabText);
                }
                return _stockItemsTab;
            }
            set { _stockItemsTab = value; }
        }

        public event System.EventHandler StockItemsTabClick;

        public virtual void OnStockItemsTabClick()
        {
            if (null != StockItemsTabClick)
            {
                StockItemsTabClick(StockItemsTab, new System.EventArgs());
            }
        }

        public RibbonGroup CommonStockItemsGroup
        {
            get
            {
                if (null == _commonStockItemsGroup)
                {
                    _commonStockItemsGroup = StockItemsTab.Groups.AddGroup(Resources.CommonGroupText, nextControlId);
                    _commonStockItemsGroup.ControlsGrouping = false;
                }
                return _commonStockItemsGroup;
            }
            set { _commonStockItemsGroup = value; }
        }

        public CommandBarButton NewStockItemButton
        {
            get
            {
                if (null == _newStockItemButton)
                {
                    _newStockItemButton = addButton(CommonStockItemsGroup, Resources.NewStockItemButtonText);
                    _newStockItemButton.IconId = ID_NEW_STOCKITEM_ICON;
                    _newStockItemButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _newStockItemButton;
            }
            set { _newStockItemButton = value; }
        }

        public event System.EventHandler NewStockItemButtonClick;

        public virtual void OnNewStockItemButtonClick()
        {
            if (null != NewStockItemButtonClick)
            {
                NewStockItemButtonClick(NewStockItemButton, new System.EventArgs());
            }
        }

        public CommandBarButton OpenStockItemButton
        {
            get
            {
                if (null == _openStockItemButton)
                {
                    _openStockItemButton = addButton(CommonStockItemsGroup, Resources.OpenButtonText);
                    _openStockItemButton.IconId = ID_OPEN_ICON;
                }
                return _openStockItemButton;
            }
            set { _openStockItemButton = value; }
        }

        public event System.EventHandler OpenStockItemButtonClick;

        public virtual void OnOpenStockItemButtonClick()
        {
            if (null != OpenStockItemButtonClick)
            {
                OpenStockItemButtonClick(OpenStockItemButton, new System.EventArgs());
            }
        }

        public CommandBarButton DeleteStockItemButton
        {
            get
            {
                if (null == _deleteStockItemButton)
                {
                    _deleteStockItemButton = addButton(CommonStockItemsGroup, Resources.DeleteButtonText);
                    _deleteStockItemButton.IconId = ID_DELETE_ICON;
                    _deleteStockItemButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _deleteStockItemButton;
            }
            set { _deleteStockItemButton = value; }
        }

        public event System.EventHandler DeleteStockItemButtonClick;

        public virtual void OnDeleteStockItemButtonClick()
        {
            if (null != DeleteStockItemButtonClick)
            {
                DeleteStockItemButtonClick(DeleteStockItemButton, new System.EventArgs());
            }
        }
    }
}
#pragma warning restore 1591
