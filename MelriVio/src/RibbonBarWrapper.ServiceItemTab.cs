/*
 * Builds the ribbon groups and buttons of the service item tab and of the Other tab on demand, and
 * raises a click event for each of them. Each control is cached in a private field that starts
 * null. Its getter creates the control on first read, adding a group to a tab or a button to a
 * group and setting its icon (and in some cases its style or tooltip), then returns that same
 * instance on later reads. Reading a button reads its group first, and reading an Other group
 * reads OtherTab first, so one property access can build a whole tab, group and button chain. The
 * On methods fire the matching event with the control as sender.
 */
using System;
using System.Collections.Generic;
using XtremeCommandBars;
using System.Windows.Forms;
using log4net.Core;
using static MelriVio.Core;

namespace MelriVio
{
    public partial class RibbonBarWrapper
    {
        /// <summary>
        /// Raised only by OnOpenServiceItemButtonClick, which passes OpenServiceItemButton as the
        /// sender.
        /// </summary>
        public event EventHandler OpenServiceItemButtonClick;
        /// <summary>
        /// Virtual, so a derived wrapper can change how the click is raised. When no handler is
        /// attached the null check skips the call, so nothing happens.
        /// </summary>
        public virtual void OnOpenServiceItemButtonClick()
        {
            if (OpenServiceItemButtonClick != null)
                OpenServiceItemButtonClick(OpenServiceItemButton, new EventArgs());
        }

        #region Advanced Getters

        /// <summary>
        /// Cached delete button for the service item tab. Null means it has not been built yet, and
        /// the next read of DeleteServiceItemButton builds it.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _deleteServiceItemButton = null;

        /// <summary>  
        /// This is the ‘delete’ button for the currently selected service Item in the Service Items tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton DeleteServiceItemButton
        {
            // Lazy getter: the button is built on the first read only, and every later read
            // returns the same object. The icon and style below are therefore applied once, and
            // any later change must be made on the returned button.
            get
            {
                if (_deleteServiceItemButton == null)
                {
                    // Reading CommonServiceGroup here builds that group too if it does not exist
                    // yet. addButton then places the delete button inside it.
                    _deleteServiceItemButton = addButton(CommonServiceGroup, Properties.Resources.DeleteButtonText);
                    _deleteServiceItemButton.IconId = ID_DELETE_ICON;
                    // Delete shows its icon with the caption below it. Refresh, in the same group,
                    // only sets an icon and keeps whatever style addButton gives it.
                    _deleteServiceItemButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _deleteServiceItemButton;
            }
            // Assigning replaces only the cached reference and does not add anything to the
            // ribbon. Assigning null makes the next read call addButton again and build a fresh
            // button.
            set { _deleteServiceItemButton = value; }
        }

        public event EventHandler DeleteServiceItemButtonClick;
        /// <summary>
        /// The sender is read through DeleteServiceItemButton only inside the null check. So when a
        /// handler exists but the button was never read, raising the event builds and adds the
        /// button first.
        /// </summary>
        public virtual void OnDeleteServiceItemButtonClick()
        {
            if (DeleteServiceItemButtonClick != null)
                DeleteServiceItemButtonClick(DeleteServiceItemButton, new EventArgs());
        }

        /// <summary>
        /// Cached refresh button for the service item tab, built on first read of
        /// RefreshServiceButton.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _refreshServiceButton = null;

        /// <summary>
        /// This is the button that refreshes the user service Group Items List
        /// </summary>  
        public XtremeCommandBars.CommandBarButton RefreshServiceButton
        {
            get
            {
                // Created once, in CommonServiceGroup alongside the delete button. Only the icon
                // is set, so the style stays as addButton leaves it.
                if (_refreshServiceButton == null)
                {
                    _refreshServiceButton = addButton(CommonServiceGroup, Properties.Resources.RefreshButtonText);
                    _refreshServiceButton.IconId = ID_REFRESH_ICON;
                }
                return _refreshServiceButton;
            }
            // A null assignment causes the next read to build a new button through addButton.
            set { _refreshServiceButton = value; }
        }

        public event EventHandler RefreshServiceButtonClick;
        /// <summary>
        /// Like the other raisers, reading RefreshServiceButton for the sender builds the button if
        /// a handler exists and the button was never read.
        /// </summary>
        public virtual void OnRefreshServiceButtonClick()
        {
            if (RefreshServiceButtonClick != null)
                RefreshServiceButtonClick(RefreshServiceButton, new EventArgs());
        }

        /// <summary>
        /// Cached Display group of the service item tab. It is created by the first read of this
        /// property or of any of its three filter buttons.
        /// </summary>
        private XtremeCommandBars.RibbonGroup _displayServiceItemsGroup = null;

        /// <summary>  
        /// This is the display group in the Agent Service item tab
        /// </summary>  
        public XtremeCommandBars.RibbonGroup DisplayServiceItemsGroup
        {
            get
            {
                // The group is added to ServiceItemTab with the caption from resources and
                // nextControlId as its id. Later reads return this same group.
                if (_displayServiceItemsGroup == null)
                    _displayServiceItemsGroup = ServiceItemTab.Groups.AddGroup(Properties.Resources.DisplayGroupText, nextControlId);
                return _displayServiceItemsGroup;
            }
            set { _displayServiceItemsGroup = value; }
        }

        /// <summary>
        /// Cached 'show all' filter button, placed in DisplayServiceItemsGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _displayServiceItemsShowAllButton = null;

        /// <summary>  
        /// This is the 'show all' display button in the Service Items tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton DisplayServiceItemsShowAllButton
        {
            get
            {
                if (_displayServiceItemsShowAllButton == null)
                {
                    // Reading DisplayServiceItemsGroup here creates the Display group if this is
                    // the first control in it to be read.
                    _displayServiceItemsShowAllButton = addButton(DisplayServiceItemsGroup, Properties.Resources.AllButtonText);
                    // Show all, active and inactive all use ID_FILTER_SMALL_ICON, so only their
                    // captions tell them apart.
                    _displayServiceItemsShowAllButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayServiceItemsShowAllButton;
            }
            set { _displayServiceItemsShowAllButton = value; }
        }

        public event EventHandler DisplayServiceItemsShowAllButtonClick;
        /// <summary>
        /// The sender is DisplayServiceItemsShowAllButton, which is built at this point if it had
        /// not been read before.
        /// </summary>
        public virtual void OnDisplayServiceItemsShowAllButtonClick()
        {
            if (DisplayServiceItemsShowAllButtonClick != null)
                DisplayServiceItemsShowAllButtonClick(DisplayServiceItemsShowAllButton, new EventArgs());
        }

        /// <summary>
        /// Cached 'show active' filter button, the second of the three filter buttons in the
        /// Display group.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _displayServiceItemsShowActiveButton = null;

        /// <summary>  
        /// This is the 'show active agents' display button in the Service Items tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton DisplayServiceItemsShowActiveButton
        {
            get
            {
                if (_displayServiceItemsShowActiveButton == null)
                {
                    // Created in the same Display group as show all, with the shared filter icon,
                    // so only its resource caption sets it apart.
                    _displayServiceItemsShowActiveButton = addButton(DisplayServiceItemsGroup, Properties.Resources.ActiveButtonText);
                    _displayServiceItemsShowActiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayServiceItemsShowActiveButton;
            }
            set { _displayServiceItemsShowActiveButton = value; }
        }

        public event EventHandler DisplayServiceItemsShowActiveButtonClick;
        public virtual void OnDisplayServiceItemsShowActiveButtonClick()
        {
            if (DisplayServiceItemsShowActiveButtonClick != null)
                DisplayServiceItemsShowActiveButtonClick(DisplayServiceItemsShowActiveButton, new EventArgs());
        }

        /// <summary>
        /// Cached 'show inactive' filter button, the third filter button in the Display group.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _displayServiceItemsShowInactiveButton = null;

        /// <summary>  
        /// This is the 'show inactive agents' display button in the Service Items tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton DisplayServiceItemsShowInactiveButton
        {
            get
            {
                if (_displayServiceItemsShowInactiveButton == null)
                {
                    // Same group and same shared filter icon as the other two filters, with the
                    // inactive caption from resources.
                    _displayServiceItemsShowInactiveButton = addButton(DisplayServiceItemsGroup, Properties.Resources.InactiveButtonText);
                    _displayServiceItemsShowInactiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayServiceItemsShowInactiveButton;
            }
            set { _displayServiceItemsShowInactiveButton = value; }
        }

        public event EventHandler DisplayServiceItemsShowInactiveButtonClick;
        public virtual void OnDisplayServiceItemsShowInactiveButtonClick()
        {
            if (DisplayServiceItemsShowInactiveButtonClick != null)
                DisplayServiceItemsShowInactiveButtonClick(DisplayServiceItemsShowInactiveButton, new EventArgs());
        }

        /// <summary>
        /// Cached Reports group of the service item tab. The service history report button is its
        /// only control in this file.
        /// </summary>
        private XtremeCommandBars.RibbonGroup _labourReportsGroup = null;

        /// <summary>  
        /// This is the 'Reports' group in the Service Items tab
        /// </summary>  
        public XtremeCommandBars.RibbonGroup LabourReportsGroup
        {
            get
            {
                // Added to ServiceItemTab on first read, with the reports caption and
                // nextControlId. It is built as soon as ServiceHistoryReportButton is first read.
                if (_labourReportsGroup == null)
                    _labourReportsGroup = ServiceItemTab.Groups.AddGroup(Properties.Resources.ReportsGroupText, nextControlId);
                return _labourReportsGroup;
            }
            set { _labourReportsGroup = value; }
        }

        /// <summary>
        /// Cached service history report button, placed in LabourReportsGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _serviceHistoryReportButton = null;

        /// <summary>  
        /// This is the 'Service History Report' button in the Agent Service Item tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton ServiceHistoryReportButton
        {
            get
            {
                if (_serviceHistoryReportButton == null)
                {
                    // Of the buttons here, this is the only one given a tooltip. The tooltip text
                    // comes from the ServiceHistoryReportDescription resource and is set once,
                    // when the button is built.
                    _serviceHistoryReportButton = addButton(LabourReportsGroup, Properties.Resources.ServiceHistoryButtonText);
                    _serviceHistoryReportButton.IconId = ID_REPORT_ICON;
                    _serviceHistoryReportButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    _serviceHistoryReportButton.TooltipText = Properties.Resources.ServiceHistoryReportDescription;
                }
                return _serviceHistoryReportButton;
            }
            set { _serviceHistoryReportButton = value; }
        }

        public event EventHandler ServiceHistoryReportButtonClick;
        /// <summary>
        /// The sender is ServiceHistoryReportButton, which is built at this point if a handler
        /// exists and it was never read.
        /// </summary>
        public virtual void OnServiceHistoryReportButtonClick()
        {
            if (ServiceHistoryReportButtonClick != null)
                ServiceHistoryReportButtonClick(ServiceHistoryReportButton, new EventArgs());
        }

        /// <summary>
        /// Cached Find group of the service item tab. It holds the find, go to, select popup and
        /// clear find controls, all added by their own getters.
        /// </summary>
        private XtremeCommandBars.RibbonGroup _findServiceItemsGroup = null;

        /// <summary>  
        /// This is the 'Find' group in the Agent Service Item tab
        /// </summary>  
        public XtremeCommandBars.RibbonGroup FindServiceItemsGroup
        {
            get
            {
                // Added to ServiceItemTab on first read. Whichever of its four controls is read
                // first triggers its creation.
                if (_findServiceItemsGroup == null)
                    _findServiceItemsGroup = ServiceItemTab.Groups.AddGroup(Properties.Resources.FindGroupText, nextControlId);
                return _findServiceItemsGroup;
            }
            set { _findServiceItemsGroup = value; }
        }

        /// <summary>
        /// Cached find button, placed in FindServiceItemsGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _findServiceItemButton = null;

        /// <summary>  
        /// This is the 'find' button in Agent Service Item tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton FindServiceItemButton
        {
            get
            {
                if (_findServiceItemButton == null)
                {
                    // Built once with the find caption and icon, and the default style from
                    // addButton.
                    _findServiceItemButton = addButton(FindServiceItemsGroup, Properties.Resources.FindButtonText);
                    _findServiceItemButton.IconId = ID_FIND_ICON;
                }
                return _findServiceItemButton;
            }
            set { _findServiceItemButton = value; }
        }

        public event EventHandler FindServiceItemButtonClick;
        public virtual void OnFindServiceItemButtonClick()
        {
            if (FindServiceItemButtonClick != null)
                FindServiceItemButtonClick(FindServiceItemButton, new EventArgs());
        }

        /// <summary>
        /// Cached go to button, the second button placed in FindServiceItemsGroup in this file.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _goToServiceItemButton = null;

        /// <summary>  
        /// This is the 'GoTo' button in AgentItemTab | FindAgentGroup
        /// </summary>  
        public XtremeCommandBars.CommandBarButton GoToServiceItemButton
        {
            get
            {
                if (_goToServiceItemButton == null)
                {
                    // Built once in the Find group with the small go to icon.
                    _goToServiceItemButton = addButton(FindServiceItemsGroup, Properties.Resources.GoToButtonText);
                    _goToServiceItemButton.IconId = ID_GOTO_SMALL_ICON;
                }
                return _goToServiceItemButton;
            }
            set { _goToServiceItemButton = value; }
        }

        public event EventHandler GoToServiceItemButtonClick;
        public virtual void OnGoToServiceItemButtonClick()
        {
            if (GoToServiceItemButtonClick != null)
                GoToServiceItemButtonClick(GoToServiceItemButton, new EventArgs());
        }

        /// <summary>
        /// Cached Select popup. Unlike the plain buttons it is a CommandBarPopup, whose CommandBar
        /// carries the three selection commands.
        /// </summary>
        private XtremeCommandBars.CommandBarPopup _selectServiceItemButton = null;

        /// <summary>  
        /// This is the 'Select' button and pop up menu in the Agent Service Item tab
        /// </summary>  
        public XtremeCommandBars.CommandBarPopup SelectServiceItemButton
        {
            get
            {
                // The first read builds the popup together with its three child controls. Later
                // reads return the popup without adding children again.
                if (_selectServiceItemButton == null)
                {
                    // addButtonPopUp places the popup in FindServiceItemsGroup, reading that group
                    // first so it exists.
                    _selectServiceItemButton = addButtonPopUp(FindServiceItemsGroup, Properties.Resources.SelectButtonText);

                    // The three children are added to the popup's own command bar in the order
                    // all, none, invert, each with its own nextControlId. The results are stored
                    // straight into the child fields, which have no getters of their own that
                    // build anything.
                    _selectAllServiceItemButton = _selectServiceItemButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.SelectAllButtonText, null, null);
                    _selectNoneServiceItemButton = _selectServiceItemButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.SelectNoneButtonText, null, null);
                    _selectInvertedServiceItemButton = _selectServiceItemButton.CommandBar.Controls.Add(XTPControlType.xtpControlButton, nextControlId, Properties.Resources.SelectInvertButtonText, null, null);

                    // The popup icon is set only after its children have been added, and only on
                    // this first build.
                    _selectServiceItemButton.IconId = ID_CURSOR_ICON;
                }
                return _selectServiceItemButton;
            }
            // Assigning a popup replaces only this field. The three child fields keep the controls
            // built under the first popup, and assigning null here makes the next read build a new
            // popup with three new children.
            set { _selectServiceItemButton = value; }
        }

        public event EventHandler SelectServiceItemButtonClick;
        /// <summary>
        /// The sender is SelectServiceItemButton, so raising this event can also build the popup
        /// and its three children if none were built yet.
        /// </summary>
        public virtual void OnSelectServiceItemButtonClick()
        {
            if (SelectServiceItemButtonClick != null)
                SelectServiceItemButtonClick(SelectServiceItemButton, new EventArgs());
        }

        /// <summary>
        /// Set only inside the SelectServiceItemButton getter, so it stays null until that popup
        /// has been read once.
        /// </summary>
        private XtremeCommandBars.CommandBarControl _selectAllServiceItemButton = null;

        /// <summary>  
        /// This is the 'Select all' in Agent Service Item tab | FindAgentGroup | SelectAgentButton | SelectAllButton
        /// </summary>  
        public XtremeCommandBars.CommandBarControl SelectAllServiceItemButton { get { return _selectAllServiceItemButton; } }

        private XtremeCommandBars.CommandBarControl _selectNoneServiceItemButton = null;

        /// <summary>  
        /// This is the 'Select none' button in Agent Service Item tab | FindAgentGroup | SelectAgentButton | SelectNoneButton
        /// </summary>  
        public XtremeCommandBars.CommandBarControl SelectNoneServiceItemButton { get { return _selectNoneServiceItemButton; } }

        private XtremeCommandBars.CommandBarControl _selectInvertedServiceItemButton = null;

        /// <summary>  
        /// This is the 'Select inverted' button in Agent Service Item tab | FindAgentGroup | SelectAgentButton | SelectInvertedButton
        /// </summary>  
        public XtremeCommandBars.CommandBarControl SelectInvertedServiceItemButton { get { return _selectInvertedServiceItemButton; } }

        public event EventHandler SelectAllServiceItemButtonClick;
        /// <summary>
        /// Unlike the button raisers, reading the sender here builds nothing. If the Select popup
        /// was never read, handlers receive a null sender.
        /// </summary>
        public virtual void OnSelectAllServiceItemButtonClick()
        {
            if (SelectAllServiceItemButtonClick != null)
                SelectAllServiceItemButtonClick(SelectAllServiceItemButton, new EventArgs());
        }

        public event EventHandler SelectNoneServiceItemButtonClick;
        /// <summary>
        /// The sender is null when the Select popup has not been built.
        /// </summary>
        public virtual void OnSelectNoneServiceItemButtonClick()
        {
            if (SelectNoneServiceItemButtonClick != null)
                SelectNoneServiceItemButtonClick(SelectNoneServiceItemButton, new EventArgs());
        }

        public event EventHandler SelectInvertedServiceItemButtonClick;
        /// <summary>
        /// The sender is null when the Select popup has not been built.
        /// </summary>
        public virtual void OnSelectInvertedServiceItemButtonClick()
        {
            if (SelectInvertedServiceItemButtonClick != null)
                SelectInvertedServiceItemButtonClick(SelectInvertedServiceItemButton, new EventArgs());
        }

        /// <summary>
        /// Cached clear find button, the last control placed in FindServiceItemsGroup in this file.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _clearFindServiceItemButton = null;

        /// <summary>  
        /// This is the 'Clear Find' button in the Agent Service Item tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton ClearFindServiceItemButton
        {
            get
            {
                if (_clearFindServiceItemButton == null)
                {
                    // Built once in the Find group with the clear icon and the default style from
                    // addButton.
                    _clearFindServiceItemButton = addButton(FindServiceItemsGroup, Properties.Resources.ClearFindButtonText);
                    _clearFindServiceItemButton.IconId = ID_CLEAR_ICON;
                }
                return _clearFindServiceItemButton;
            }
            set { _clearFindServiceItemButton = value; }
        }

        public event EventHandler ClearFindServiceItemButtonClick;
        public virtual void OnClearFindServiceItemButtonClick()
        {
            if (ClearFindServiceItemButtonClick != null)
                ClearFindServiceItemButtonClick(ClearFindServiceItemButton, new EventArgs());
        }

        /// <summary>
        /// Cached Other tab of the ribbon. Every Other group getter reads this property first, so
        /// the tab exists before any of its groups.
        /// </summary>
        private XtremeCommandBars.RibbonTab _otherTab = null;

        /// <summary>  
        /// This is the Other tab on the ribbon bar
        /// </summary>  
        public XtremeCommandBars.RibbonTab OtherTab
        {
            get
            {
                // Inserted into RibbonBar on the first read, with nextControlId and the Other tab
                // caption. Later reads return the same tab.
                if (_otherTab == null)
                    _otherTab = RibbonBar.InsertTab(nextControlId, Properties.Resources.OtherTabText);

                return _otherTab;
            }
            set { _otherTab = value; }
        }

        public event EventHandler OtherTabClick;
        /// <summary>
        /// The sender is OtherTab, which is inserted into the ribbon at this point if a handler
        /// exists and the tab was never read.
        /// </summary>
        public virtual void OnOtherTabClick()
        {
            if (OtherTabClick != null)
                OtherTabClick(OtherTab, new EventArgs());
        }

        /// <summary>
        /// Cached common group of the Other tab. It holds the new, open, delete and refresh
        /// buttons.
        /// </summary>
        private XtremeCommandBars.RibbonGroup _commonOtherGroup = null;

        /// <summary>  
        /// This is the common ‘Other’ Group on the Other tab
        /// </summary>  
        public XtremeCommandBars.RibbonGroup CommonOtherGroup
        {
            get
            {
                if (_commonOtherGroup == null)
                {
                    // Reading OtherTab here creates the tab first if needed, then adds this group
                    // to it.
                    _commonOtherGroup = OtherTab.Groups.AddGroup(Properties.Resources.CommonGroupText, nextControlId);
                    // ControlsGrouping is set straight after the group is created. Every button
                    // getter for this group reads CommonOtherGroup before calling addButton, so no
                    // button is added before this setting.
                    _commonOtherGroup.ControlsGrouping = false;
                }
                return _commonOtherGroup;
            }
            set { _commonOtherGroup = value; }
        }

        /// <summary>
        /// Cached button for a new Other item, placed in CommonOtherGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _newOtherButton = null;

        /// <summary>  
        /// This is the ‘new Other item’ button in the Other Tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton NewOtherButton
        {
            get
            {
                if (_newOtherButton == null)
                {
                    // Built once, with the caption from NewOtherItemButtonText, and shown with its
                    // icon and the caption below it.
                    _newOtherButton = addButton(CommonOtherGroup, Properties.Resources.NewOtherItemButtonText);
                    _newOtherButton.IconId = ID_NEW_OTHER_ICON;
                    _newOtherButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _newOtherButton;
            }
            set { _newOtherButton = value; }
        }

        public event EventHandler NewOtherButtonClick;
        public virtual void OnNewOtherButtonClick()
        {
            if (NewOtherButtonClick != null)
                NewOtherButtonClick(NewOtherButton, new EventArgs());
        }

        /// <summary>
        /// Cached open button for the Other tab, placed in CommonOtherGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _openOtherButton = null;

        /// <summary>  
        /// This is the ‘open’ button for the currently selected service Item in the Other tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton OpenOtherButton
        {
            get
            {
                if (_openOtherButton == null)
                {
                    // Built once with the shared open caption and icon, and the default style from
                    // addButton.
                    _openOtherButton = addButton(CommonOtherGroup, Properties.Resources.OpenButtonText);
                    _openOtherButton.IconId = ID_OPEN_ICON;
                }
                return _openOtherButton;
            }
            set { _openOtherButton = value; }
        }

        public event EventHandler OpenOtherButtonClick;
        public virtual void OnOpenOtherButtonClick()
        {
            if (OpenOtherButtonClick != null)
                OpenOtherButtonClick(OpenOtherButton, new EventArgs());
        }

        /// <summary>
        /// Cached delete button for the Other tab. It uses the same caption, icon and style as
        /// DeleteServiceItemButton but sits in CommonOtherGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _deleteOtherButton = null;

        /// <summary>  
        /// This is the ‘delete’ button for the currently selected service Item in the Other tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton DeleteOtherButton
        {
            get
            {
                if (_deleteOtherButton == null)
                {
                    // Built once with the caption below its icon, matching the service item delete
                    // button.
                    _deleteOtherButton = addButton(CommonOtherGroup, Properties.Resources.DeleteButtonText);
                    _deleteOtherButton.IconId = ID_DELETE_ICON;
                    _deleteOtherButton.Style = XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _deleteOtherButton;
            }
            set { _deleteOtherButton = value; }
        }

        public event EventHandler DeleteOtherButtonClick;
        public virtual void OnDeleteOtherButtonClick()
        {
            if (DeleteOtherButtonClick != null)
                DeleteOtherButtonClick(DeleteOtherButton, new EventArgs());
        }

        /// <summary>
        /// Cached refresh button for the Other tab, placed in CommonOtherGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _refreshOtherButton = null;

        /// <summary>
        /// This is the button that refreshes the user Other Group Items List
        /// </summary>  
        public XtremeCommandBars.CommandBarButton RefreshOtherButton
        {
            get
            {
                if (_refreshOtherButton == null)
                {
                    // Built once with the shared refresh caption and icon. Only the icon is set,
                    // as with the service item refresh button.
                    _refreshOtherButton = addButton(CommonOtherGroup, Properties.Resources.RefreshButtonText);
                    _refreshOtherButton.IconId = ID_REFRESH_ICON;
                }
                return _refreshOtherButton;
            }
            set { _refreshOtherButton = value; }
        }

        public event EventHandler RefreshOtherButtonClick;
        public virtual void OnRefreshOtherButtonClick()
        {
            if (RefreshOtherButtonClick != null)
                RefreshOtherButtonClick(RefreshOtherButton, new EventArgs());
        }

        /// <summary>
        /// Cached Display group of the Other tab. The show all button is the only one placed in it
        /// in this file.
        /// </summary>
        private XtremeCommandBars.RibbonGroup _displayOthersGroup = null;

        /// <summary>  
        /// This is the display group in the Other item tab
        /// </summary>  
        public XtremeCommandBars.RibbonGroup DisplayOthersGroup
        {
            get
            {
                // Added to OtherTab on first read, which builds the Other tab first if it does not
                // exist yet.
                if (_displayOthersGroup == null)
                    _displayOthersGroup = OtherTab.Groups.AddGroup(Properties.Resources.DisplayGroupText, nextControlId);
                return _displayOthersGroup;
            }
            set { _displayOthersGroup = value; }
        }

        /// <summary>
        /// Cached 'show all' filter button of the Other tab, placed in DisplayOthersGroup.
        /// </summary>
        private XtremeCommandBars.CommandBarButton _displayOthersShowAllButton = null;

        /// <summary>  
        /// This is the 'show all' display button in the Others tab
        /// </summary>  
        public XtremeCommandBars.CommandBarButton DisplayOthersShowAllButton
        {
            get
            {
                if (_displayOthersShowAllButton == null)
                {
                    // Built once in the Other Display group with the shared filter icon, the same
                    // as the service item filter buttons.
                    _displayOthersShowAllButton = addButton(DisplayOthersGroup, Properties.Resources.AllButtonText);
                    _displayOthersShowAllButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayOthersShowAllButton;
            }
            set { _displayOthersShowAllButton = value; }
        }
        #endregion
    }
}
