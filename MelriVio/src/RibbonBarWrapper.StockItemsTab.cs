/*
 * Builds the ribbon's stock-item and service-item controls on demand and raises an event for each
 * of them. Each group or button getter checks its backing field, creates the control on first read
 * through addButton, addButtonPopUp or Groups.AddGroup with nextControlId, and then returns the
 * cached instance. A button reaches its group through the group property, and a group reaches
 * StockItemsTab or ServiceItemTab, so the first read of one button can add its group and tab as
 * well. The order of first reads therefore decides the order in which groups and controls are
 * added. Each On…Click method raises its event with the matching control as sender.
 */
using System;
using System.Windows.Forms;
using System.Security.Cryptography;

using log4net;
using MelriVio.Properties;

namespace MelriVio
{
  /// <summary>
  /// Customizes the appearance, behaviour, and content of a RibbonBar object.
  /// </summary>
  public partial class RibbonBarWrapper
  {
    /// <summary>
    /// Lazily creates the refresh button in CommonStockItemsGroup and keeps it, so every later read
    /// returns the same control instead of adding another to the ribbon.
    /// </summary>
    public XtremeCommandBars.CommandBarButton RefreshStockItemsButton
    {
      get
      {
        // A null field means nothing has been added yet, and only that case touches the ribbon.
        if (_refreshStockItemsButton == null)
        {
          _refreshStockItemsButton = addButton(CommonStockItemsGroup, Resources.RefreshButtonText);

          _refreshStockItemsButton.IconId = ID_REFRESH_ICON;
        }

        return _refreshStockItemsButton;
      }
      // Setting the property only swaps the field; a control already added stays in the ribbon,
      // and assigning null makes the next read add a fresh button.
      set
      {
        _refreshStockItemsButton = value;
      }
    }

    public event EventHandler RefreshStockItemsButtonClick;

    /// <summary>
    /// The handler check is needed because invoking an event with no subscribers would throw
    /// NullReferenceException. Passing RefreshStockItemsButton as sender reads the property, so
    /// raising this before the button exists creates it.
    /// </summary>
    public virtual void OnRefreshStockItemsButtonClick()
    {
      if (RefreshStockItemsButtonClick != null)
        RefreshStockItemsButtonClick(RefreshStockItemsButton, new EventArgs());
    }

    /// <summary>
    /// First read appends the Display group to StockItemsTab. Reading this before the Reports or
    /// Find groups places it ahead of them on the tab.
    /// </summary>
    public XtremeCommandBars.RibbonGroup DisplayStockItemsGroup
    {
      get
      {
        if (_displayStockItemsGroup == null)
        {
          _displayStockItemsGroup = StockItemsTab.Groups.AddGroup(Resources.DisplayGroupText, nextControlId);
        }

        return _displayStockItemsGroup;
      }
      set
      {
        _displayStockItemsGroup = value;
      }
    }

    /// <summary>
    /// The three display filter buttons (all, active, inactive) share one small filter icon and
    /// differ only in caption. The first one read also creates DisplayStockItemsGroup.
    /// </summary>
    public XtremeCommandBars.CommandBarButton DisplayStockItemsShowAllButton
    {
      get
      {
        if (_displayStockItemsShowAllButton == null)
        {
          _displayStockItemsShowAllButton = addButton(DisplayStockItemsGroup, Resources.AllButtonText);

          _displayStockItemsShowAllButton.IconId = ID_FILTER_SMALL_ICON;
        }

        return _displayStockItemsShowAllButton;
      }
      set
      {
        _displayStockItemsShowAllButton = value;
      }
    }

    public event EventHandler DisplayStockItemsShowAllButtonClick;

    /// <summary>
    /// The sender is the Show All button itself, so a handler can tell the three filter events
    /// apart either by event or by sender.
    /// </summary>
    public virtual void OnDisplayStockItemsShowAllButtonClick()
    {
      if (DisplayStockItemsShowAllButtonClick != null)
        DisplayStockItemsShowAllButtonClick(DisplayStockItemsShowAllButton, new EventArgs());
    }

    public XtremeCommandBars.CommandBarButton DisplayStockItemsShowActiveButton
    {
      get
      {
        if (_displayStockItemsShowActiveButton == null)
        {
          _displayStockItemsShowActiveButton = addButton(DisplayStockItemsGroup, Resources.ActiveButtonText);

          _displayStockItemsShowActiveButton.IconId = ID_FILTER_SMALL_ICON;
        }

        return _displayStockItemsShowActiveButton;
      }
      set
      {
        _displayStockItemsShowActiveButton = value;
      }
    }

    public event EventHandler DisplayStockItemsShowActiveButtonClick;

    public virtual void OnDisplayStockItemsShowActiveButtonClick()
    {
      if (DisplayStockItemsShowActiveButtonClick != null)
        DisplayStockItemsShowActiveButtonClick(DisplayStockItemsShowActiveButton, new EventArgs());
    }

    /// <summary>
    /// The inactive filter is built like the other two display filters; it lands after whichever of
    /// them was read first.
    /// </summary>
    public XtremeCommandBars.CommandBarButton DisplayStockItemsShowInactiveButton
    {
      get
      {
        if (_displayStockItemsShowInactiveButton == null)
        {
          _displayStockItemsShowInactiveButton = addButton(DisplayStockItemsGroup, Resources.InactiveButtonText);

          _displayStockItemsShowInactiveButton.IconId = ID_FILTER_SMALL_ICON;
        }

        return _displayStockItemsShowInactiveButton;
      }
      set
      {
        _displayStockItemsShowInactiveButton = value;
      }
    }

    public event EventHandler DisplayStockItemsShowInactiveButtonClick;

    public virtual void OnDisplayStockItemsShowInactiveButtonClick()
    {
      if (DisplayStockItemsShowInactiveButtonClick != null)
        DisplayStockItemsShowInactiveButtonClick(DisplayStockItemsShowInactiveButton, new EventArgs());
    }

    /// <summary>
    /// Holds the five report buttons. It is created only when the group or one of those buttons is
    /// first read.
    /// </summary>
    public XtremeCommandBars.RibbonGroup StockReportsGroup
    {
      get
      {
        if (_stockReportsGroup == null)
        {
          _stockReportsGroup = StockItemsTab.Groups.AddGroup(Resources.ReportsGroupText, nextControlId);
        }

        return _stockReportsGroup;
      }
      set
      {
        _stockReportsGroup = value;
      }
    }

    /// <summary>
    /// Example first read with nothing built: StockReportsGroup is null, so AddGroup adds the
    /// Reports group to StockItemsTab and caches it. addButton then adds the button to that group,
    /// and the icon, large caption-below style and tooltip are set once. A second read skips all of
    /// this and returns the cached button.
    /// </summary>
    public XtremeCommandBars.CommandBarButton StockPriceBookReportButton
    {
      get
      {
        if (_stockPriceBookReportButton == null)
        {
          _stockPriceBookReportButton = addButton(StockReportsGroup, Resources.StockPriceBookButtonText);

          _stockPriceBookReportButton.IconId = ID_REPORT_ICON;
          // Report buttons use the caption-below style, unlike the stock-item buttons outside this
          // group, which keep the addButton default.
          _stockPriceBookReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
          // The tooltip carries the longer report description, because the caption holds only the
          // short button text.
          _stockPriceBookReportButton.TooltipText = Resources.StockPriceBookReportDescription;
        }

        return _stockPriceBookReportButton;
      }
      set
      {
        _stockPriceBookReportButton = value;
      }
    }

    public event EventHandler StockPriceBookReportButtonClick;

    public virtual void OnStockPriceBookReportButtonClick()
    {
      if (StockPriceBookReportButtonClick != null)
        StockPriceBookReportButtonClick(StockPriceBookReportButton, new EventArgs());
    }

    /// <summary>
    /// Built exactly like the price book button; only caption, tooltip and event differ.
    /// </summary>
    public XtremeCommandBars.CommandBarButton StockGrossMarginReportButton
    {
      get
      {
        if (_stockGrossMarginReportButton == null)
        {
          _stockGrossMarginReportButton = addButton(StockReportsGroup, Resources.StockGrossMarginButtonText);

          _stockGrossMarginReportButton.IconId = ID_REPORT_ICON;
          _stockGrossMarginReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
          _stockGrossMarginReportButton.TooltipText = Resources.StockGrossMarginReportDescription;
        }

        return _stockGrossMarginReportButton;
      }
      set
      {
        _stockGrossMarginReportButton = value;
      }
    }

    public event EventHandler StockGrossMarginReportButtonClick;

    public virtual void OnStockGrossMarginReportButtonClick()
    {
      if (StockGrossMarginReportButtonClick != null)
        StockGrossMarginReportButtonClick(StockGrossMarginReportButton, new EventArgs());
    }

    /// <summary>
    /// Same construction as the other report buttons, placed by first-read order within
    /// StockReportsGroup.
    /// </summary>
    public XtremeCommandBars.CommandBarButton StockLocationListReportButton
    {
      get
      {
        if (_stockLocationListReportButton == null)
        {
          _stockLocationListReportButton = addButton(StockReportsGroup, Resources.StockLocationListButtonText);

          _stockLocationListReportButton.IconId = ID_REPORT_ICON;
          _stockLocationListReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
          _stockLocationListReportButton.TooltipText = Resources.StockLocationListReportDescription;
        }

        return _stockLocationListReportButton;
      }
      set
      {
        _stockLocationListReportButton = value;
      }
    }

    public event EventHandler StockLocationListReportButtonClick;

    public virtual void OnStockLocationListReportButtonClick()
    {
      if (StockLocationListReportButtonClick != null)
        StockLocationListReportButtonClick(StockLocationListReportButton, new EventArgs());
    }

    /// <summary>
    /// The category-list sales history report reuses the shared report icon and style; its caption
    /// and tooltip come from its own resource strings.
    /// </summary>
    public XtremeCommandBars.CommandBarButton StockSalesHistoryCategoryListReportButton
    {
      get
      {
        if (_stockSalesHistoryCategoryListReportButton == null)
        {
          _stockSalesHistoryCategoryListReportButton = addButton(StockReportsGroup, Resources.StockSalesHistoryCategoryListReportButtonText);

          _stockSalesHistoryCategoryListReportButton.IconId = ID_REPORT_ICON;
          _stockSalesHistoryCategoryListReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
          _stockSalesHistoryCategoryListReportButton.TooltipText = Resources.StockSalesHistoryCategoryListReportDescription;
        }

        return _stockSalesHistoryCategoryListReportButton;
      }
      set
      {
        _stockSalesHistoryCategoryListReportButton = value;
      }
    }

    public event EventHandler StockSalesHistoryCategoryListReportButtonClick;

    public virtual void OnStockSalesHistoryCategoryListReportButtonClick()
    {
      if (StockSalesHistoryCategoryListReportButtonClick != null)
        StockSalesHistoryCategoryListReportButtonClick(StockSalesHistoryCategoryListReportButton, new EventArgs());
    }

    /// <summary>
    /// Last report button in this file. Its position in the group still depends on when it is first
    /// read relative to the others.
    /// </summary>
    public XtremeCommandBars.CommandBarButton StockSalesHistoryReportButton
    {
      get
      {
        if (_stockSalesHistoryReportButton == null)
        {
          _stockSalesHistoryReportButton = addButton(StockReportsGroup, Resources.StockSalesHistoryReportButtonText);

          _stockSalesHistoryReportButton.IconId = ID_REPORT_ICON;
          _stockSalesHistoryReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
          _stockSalesHistoryReportButton.TooltipText = Resources.StockSalesHistoryReportDescription;
        }

        return _stockSalesHistoryReportButton;
      }
      set
      {
        _stockSalesHistoryReportButton = value;
      }
    }

    public event EventHandler StockSalesHistoryReportButtonClick;

    public virtual void OnStockSalesHistoryReportButtonClick()
    {
      if (StockSalesHistoryReportButtonClick != null)
        StockSalesHistoryReportButtonClick(StockSalesHistoryReportButton, new EventArgs());
    }

    /// <summary>
    /// Groups the find, go-to, select and clear-find controls on StockItemsTab.
    /// </summary>
    public XtremeCommandBars.RibbonGroup FindStockItemsGroup
    {
      get
      {
        if (_findStockItemsGroup == null)
        {
          _findStockItemsGroup = StockItemsTab.Groups.AddGroup(Resources.FindGroupText, nextControlId);
        }

        return _findStockItemsGroup;
      }
      set
      {
        _findStockItemsGroup = value;
      }
    }

    public XtremeCommandBars.CommandBarButton FindStockItemButton
    {
      get
      {
        if (_findStockItemButton == null)
        {
          _findStockItemButton = addButton(FindStockItemsGroup, Resources.FindButtonText);

          _findStockItemButton.IconId = ID_FIND_ICON;
        }

        return _findStockItemButton;
      }
      set
      {
        _findStockItemButton = value;
      }
    }

    public event EventHandler FindStockItemButtonClick;

    public virtual void OnFindStockItemButtonClick()
    {
      if (FindStockItemButtonClick != null)
        FindStockItemButtonClick(FindStockItemButton, new EventArgs());
    }

    /// <summary>
    /// Uses the small go-to icon and the addButton default style, like the other Find group
    /// buttons.
    /// </summary>
    public XtremeCommandBars.CommandBarButton GoToStockItemButton
    {
      get
      {
        if (_goToStockItemButton == null)
        {
          _goToStockItemButton = addButton(FindStockItemsGroup, Resources.GoToButtonText);

          _goToStockItemButton.IconId = ID_GOTO_SMALL_ICON;
        }

        return _goToStockItemButton;
      }
      set
      {
        _goToStockItemButton = value;
      }
    }

    public event EventHandler GoToStockItemButtonClick;

    public virtual void OnGoToStockItemButtonClick()
    {
      if (GoToStockItemButtonClick != null)
        GoToStockItemButtonClick(GoToStockItemButton, new EventArgs());
    }

    /// <summary>
    /// Unlike the other controls this is a popup, and its getter also builds the popup's three
    /// sub-items.
    /// </summary>
    public XtremeCommandBars.CommandBarPopup SelectStockItemButton
    {
      get
      {
        if (_selectStockItemButton == null)
        {
          _selectStockItemButton = addButtonPopUp(FindStockItemsGroup, Resources.SelectButtonText);

          // The sub-items are added to the popup's own CommandBar in the order All, None, Invert,
          // each given nextControlId and null for the two trailing arguments. They exist only
          // after this getter has run once.
          _selectAllStockItemButton = _selectStockItemButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, Resources.SelectAllButtonText, null, null);
          _selectNoneStockItemButton = _selectStockItemButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, Resources.SelectNoneButtonText, null, null);
          _selectInvertedStockItemButton = _selectStockItemButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, Resources.SelectInvertButtonText, null, null);

          _selectStockItemButton.IconId = ID_CURSOR_ICON;
        }

        return _selectStockItemButton;
      }
      // Replaces only the popup field; the three sub-item fields keep the controls built by the
      // getter.
      set
      {
        _selectStockItemButton = value;
      }
    }

    public event EventHandler SelectStockItemButtonClick;

    public virtual void OnSelectStockItemButtonClick()
    {
      if (SelectStockItemButtonClick != null)
        SelectStockItemButtonClick(SelectStockItemButton, new EventArgs());
    }

    /// <summary>
    /// Returns null until SelectStockItemButton has been read, because the sub-item is created only
    /// inside that getter.
    /// </summary>
    public XtremeCommandBars.CommandBarControl SelectAllStockItemButton
    {
      get
      {
        return _selectAllStockItemButton;
      }
    }

    public XtremeCommandBars.CommandBarControl SelectNoneStockItemButton
    {
      get
      {
        return _selectNoneStockItemButton;
      }
    }

    public XtremeCommandBars.CommandBarControl SelectInvertedStockItemButton
    {
      get
      {
        return _selectInvertedStockItemButton;
      }
    }

    public event EventHandler SelectAllStockItemButtonClick;

    /// <summary>
    /// The sender comes from SelectAllStockItemButton, which does not build anything, so it is null
    /// if the popup was never read.
    /// </summary>
    public virtual void OnSelectAllStockItemButtonClick()
    {
      if (SelectAllStockItemButtonClick != null)
        SelectAllStockItemButtonClick(SelectAllStockItemButton, new EventArgs());
    }

    public event EventHandler SelectNoneStockItemButtonClick;

    public virtual void OnSelectNoneStockItemButtonClick()
    {
      if (SelectNoneStockItemButtonClick != null)
        SelectNoneStockItemButtonClick(SelectNoneStockItemButton, new EventArgs());
    }

    public event EventHandler SelectInvertedStockItemButtonClick;

    public virtual void OnSelectInvertedStockItemButtonClick()
    {
      if (SelectInvertedStockItemButtonClick != null)
        SelectInvertedStockItemButtonClick(SelectInvertedStockItemButton, new EventArgs());
    }

    /// <summary>
    /// Placed in FindStockItemsGroup with the clear icon; reading it creates the Find group if
    /// needed.
    /// </summary>
    public XtremeCommandBars.CommandBarButton ClearFindStockItemButton
    {
      get
      {
        if (_clearFindStockItemButton == null)
        {
          _clearFindStockItemButton = addButton(FindStockItemsGroup, Resources.ClearFindButtonText);

          _clearFindStockItemButton.IconId = ID_CLEAR_ICON;
        }

        return _clearFindStockItemButton;
      }
      set
      {
        _clearFindStockItemButton = value;
      }
    }

    public event EventHandler ClearFindStockItemButtonClick;

    /// <summary>
    /// The sender passed here is FindStockItemButton, read through its property, which creates that
    /// button on first use.
    /// </summary>
    public virtual void OnClearFindStockItemButtonClick()
    {
      if (ClearFindStockItemButtonClick != null)
        ClearFindStockItemButtonClick(FindStockItemButton, new EventArgs());
    }

    /// <summary> 
    /// The service item tab. 
    /// </summary> 
    public XtremeCommandBars.RibbonTab ServiceItemTab
    {
      // First read inserts a tab into RibbonBar using nextControlId, and the caption is the value
      // EditionWrapper.GetValue returns for ServiceItemsTabText. Later reads reuse the cached tab.
      get
      {
        if (_serviceItemTab == null)
        {
          _serviceItemTab = RibbonBar.InsertTab(nextControlId, EditionWrapper.GetValue(ValueKind.ServiceItemsTabText));
        }

        return _serviceItemTab;
      }
      set
      {
        _serviceItemTab = value;
      }
    }

    public event EventHandler ServiceItemTabClick;

    /// <summary>
    /// Reading ServiceItemTab as sender inserts the tab if it has not yet been created.
    /// </summary>
    public virtual void OnServiceItemTabClick()
    {
      if (ServiceItemTabClick != null)
        ServiceItemTabClick(ServiceItemTab, new EventArgs());
    }

    /// <summary> 
    /// Common ServiceItem group Accessor. 
    /// </summary> 
    public XtremeCommandBars.RibbonGroup CommonServiceGroup
    {
      // Creates the Common group on ServiceItemTab, inserting that tab first if needed.
      get
      {
        if (_commonServiceGroup == null)
        {
          _commonServiceGroup = ServiceItemTab.Groups.AddGroup(Resources.CommonGroupText, nextControlId);

          //Make controls visible to Quick Access
          _commonServiceGroup.ControlsGrouping = false;
        }

        return _commonServiceGroup;
      }
      set
      {
        _commonServiceGroup = value;
      }
    }

    /// <summary> 
    /// New service item button Accessor. 
    /// </summary> 
    public XtremeCommandBars.CommandBarButton NewServiceItemButton
    {
      // The caption is resolved through EditionWrapper.GetValue from a key and the Resources text,
      // whereas the button's other captions come straight from Resources.
      get
      {
        if (_newServiceItemButton == null)
        {
          _newServiceItemButton = addButton(CommonServiceGroup, EditionWrapper.GetValue("NewServiceItemButtonText", Resources.NewServiceItemButtonText));

          _newServiceItemButton.IconId = ID_NEW_SERVICEITEM_ICON;
          // Shown large with the caption below the icon, like the report buttons.
          _newServiceItemButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
        }

        return _newServiceItemButton;
      }
      set
      {
        _newServiceItemButton = value;
      }
    }

    public event EventHandler NewServiceItemButtonClick;

    /// <summary>
    /// The sender reads NewServiceItemButton, so the button, CommonServiceGroup and ServiceItemTab
    /// are all created if any of them is missing.
    /// </summary>
    public virtual void OnNewServiceItemButtonClick()
    {
      if (NewServiceItemButtonClick != null)
        NewServiceItemButtonClick(NewServiceItemButton, new EventArgs());
    }

    /// <summary> 
    /// Open service item button Accessor. 
    /// </summary> 
    public XtremeCommandBars.CommandBarButton OpenServiceItemButton
    {
      // Adds the open button to CommonServiceGroup with the open icon and the default addButton
      // style. Its position follows NewServiceItemButton only if that button was read first.
      get
      {
        if (_openServiceItemButton == null)
        {
          _openServiceItemButton = addButton(CommonServiceGroup, Resources.OpenButtonText);

          _openServiceItemButton.IconId = ID_OPEN_ICON;
        }

        return _openServiceItemButton;
      }
      set
      {
        _openServiceItemButton = value;
      }
    }
  }
}
