/*
 * Builds the ribbon controls for the Other and Technician tabs on demand and gives each one a
 * click event. Each control sits behind a property whose getter creates it on first read by
 * calling addButton, addButtonPopUp or a group's AddGroup, sets its icon and sometimes a style,
 * and keeps it in a field shared with the rest of the partial class. Reading a button reads its
 * group, and a group reads its tab, so one property read can create a tab, a group and a button in
 * that order. Each virtual OnXxx method raises the matching event and passes the control as
 * sender, so one handler can tell several ribbon controls apart.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// This class is used for organizing and keeping track of all the ribbon bar controls.
    /// </summary>
    public partial class RibbonBarWrapper
    {
        /// <summary>
        /// Represents an OtherItem Show All display option
        /// </summary>
        public event EventHandler DisplayOthersShowAllButtonClick;

        /// <summary>
        /// Raises DisplayOthersShowAllButtonClick with DisplayOthersShowAllButton as sender and
        /// does nothing when no handler is attached; a subclass can override it to add work or to
        /// suppress the event.
        /// </summary>
        public virtual void OnDisplayOthersShowAllButtonClick()
        {
            // The null test skips the call when nobody has subscribed, because invoking an event
            // with no handlers attached would throw a NullReferenceException.
            if (DisplayOthersShowAllButtonClick != null)
            {
                // Reading the sender property here runs its lazy getter, so raising the event can
                // itself add the button to the ribbon if it was never read before.
                DisplayOthersShowAllButtonClick(DisplayOthersShowAllButton, new EventArgs());
            }
        }

        /// <summary>
        /// Represents an OtherItem Show Active display option
        /// </summary>
        public event EventHandler DisplayOthersShowActiveButtonClick;

        /// <summary>
        /// Same pattern for the Show Active option; the sender comes from
        /// DisplayOthersShowActiveButton, which is created here on demand if needed.
        /// </summary>
        public virtual void OnDisplayOthersShowActiveButtonClick()
        {
            if (DisplayOthersShowActiveButtonClick != null)
            {
                DisplayOthersShowActiveButtonClick(DisplayOthersShowActiveButton, new EventArgs());
            }
        }

        /// <summary>
        /// Represents an OtherItem Show Inactive display option
        /// </summary>
        public event EventHandler DisplayOthersShowInactiveButtonClick;

        /// <summary>
        /// Same pattern for the Show Inactive option, with DisplayOthersShowInactiveButton as
        /// sender.
        /// </summary>
        public virtual void OnDisplayOthersShowInactiveButtonClick()
        {
            if (DisplayOthersShowInactiveButtonClick != null)
            {
                DisplayOthersShowInactiveButtonClick(DisplayOthersShowInactiveButton, new EventArgs());
            }
        }


        /// <summary>
        /// On first read, adds a button captioned ActiveButtonText to DisplayOthersGroup and gives
        /// it the filter icon; every later read returns that cached button.
        /// </summary>
        public XtremeCommandBars.CommandBarButton DisplayOthersShowActiveButton
        {
            get
            {
                // The null test makes creation happen once; assigning null through the setter
                // makes the next read add a second button to the group.
                if (_displayOthersShowActiveButton == null)
                {
                    _displayOthersShowActiveButton = addButton(DisplayOthersGroup, Properties.Resources.ActiveButtonText);
                    _displayOthersShowActiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayOthersShowActiveButton;
            }
            // Stores the given button as is; because the getter only sets things up when the field
            // is null, a supplied button keeps its own caption and icon.
            set { _displayOthersShowActiveButton = value; }
        }

        /// <summary>
        /// Mirrors the Active button with InactiveButtonText; both use ID_FILTER_SMALL_ICON, so the
        /// two buttons differ only in caption.
        /// </summary>
        public XtremeCommandBars.CommandBarButton DisplayOthersShowInactiveButton
        {
            get
            {
                if (_displayOthersShowInactiveButton == null)
                {
                    _displayOthersShowInactiveButton = addButton(DisplayOthersGroup, Properties.Resources.InactiveButtonText);
                    _displayOthersShowInactiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayOthersShowInactiveButton;
            }
            set { _displayOthersShowInactiveButton = value; }
        }

        /// <summary>
        /// Represents a technician WrittenService Show All display option
        /// </summary>
        public event EventHandler DisplayTechniciansShowAllButtonClick;

        /// <summary>
        /// Raises DisplayTechniciansShowAllButtonClick with DisplayTechniciansShowAllButton as
        /// sender, skipping the call when there are no subscribers.
        /// </summary>
        public virtual void OnDisplayTechniciansShowAllButtonClick()
        {
            if (DisplayTechniciansShowAllButtonClick != null)
            {
                DisplayTechniciansShowAllButtonClick(DisplayTechniciansShowAllButton, new EventArgs());
            }
        }

        /// <summary>
        /// Represents a technician WrittenService Show Active display option
        /// </summary>
        public event EventHandler DisplayTechniciansShowActiveButtonClick;

        /// <summary>
        /// Raises the technician Show Active event; reading the sender can create the button, its
        /// group and the Technician tab if none exist yet.
        /// </summary>
        public virtual void OnDisplayTechniciansShowActiveButtonClick()
        {
            if (DisplayTechniciansShowActiveButtonClick != null)
            {
                DisplayTechniciansShowActiveButtonClick(DisplayTechniciansShowActiveButton, new EventArgs());
            }
        }

        /// <summary>
        /// Represents a technician WrittenService Show Inactive display option
        /// </summary>
        public event EventHandler DisplayTechniciansShowInactiveButtonClick;

        /// <summary>
        /// Raises the technician Show Inactive event with DisplayTechniciansShowInactiveButton as
        /// sender.
        /// </summary>
        public virtual void OnDisplayTechniciansShowInactiveButtonClick()
        {
            if (DisplayTechniciansShowInactiveButtonClick != null)
            {
                DisplayTechniciansShowInactiveButtonClick(DisplayTechniciansShowInactiveButton, new EventArgs());
            }
        }

        /// <summary>
        /// Reading this the first time goes through DisplayTechniciansGroup and then TechnicianTab,
        /// so it can create the tab, the Display group and this button in one call.
        /// </summary>
        public XtremeCommandBars.CommandBarButton DisplayTechniciansShowActiveButton
        {
            get
            {
                if (_displayTechniciansShowActiveButton == null)
                {
                    _displayTechniciansShowActiveButton = addButton(DisplayTechniciansGroup, Properties.Resources.ActiveButtonText);
                    _displayTechniciansShowActiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayTechniciansShowActiveButton;
            }
            set { _displayTechniciansShowActiveButton = value; }
        }

        /// <summary>
        /// Technician version of the Inactive filter button, added to DisplayTechniciansGroup with
        /// the same caption resource and icon that the Other tab uses.
        /// </summary>
        public XtremeCommandBars.CommandBarButton DisplayTechniciansShowInactiveButton
        {
            get
            {
                if (_displayTechniciansShowInactiveButton == null)
                {
                    _displayTechniciansShowInactiveButton = addButton(DisplayTechniciansGroup, Properties.Resources.InactiveButtonText);
                    _displayTechniciansShowInactiveButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayTechniciansShowInactiveButton;
            }
            set { _displayTechniciansShowInactiveButton = value; }
        }


        #region Other tab wrapper functions

        /// <summary>
        /// The Reports group on OtherTab; it uses the same ReportsGroupText caption as
        /// TechnicianReportsGroup, but the two are separate groups held in separate fields.
        /// </summary>
        public XtremeCommandBars.RibbonGroup OtherReportsGroup
        {
            get
            {
                if (_otherReportsGroup == null)
                {
                    // nextControlId is passed as the group's id, the same way every group, tab and
                    // popup child in this class gets its id.
                    _otherReportsGroup = OtherTab.Groups.AddGroup(Properties.Resources.ReportsGroupText, nextControlId);
                }
                return _otherReportsGroup;
            }
            set { _otherReportsGroup = value; }
        }

        /// <summary>
        /// Report button inside OtherReportsGroup; reading it also creates that group on first use.
        /// </summary>
        public XtremeCommandBars.CommandBarButton OtherListReportButton
        {
            get
            {
                if (_otherListReportButton == null)
                {
                    _otherListReportButton = addButton(OtherReportsGroup, Properties.Resources.OtherListButtonText);
                    _otherListReportButton.IconId = ID_REPORT_ICON;
                    // Only the list report buttons and the New and Delete technician buttons get
                    // this style; the other buttons keep whatever addButton gives them.
                    _otherListReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _otherListReportButton;
            }
            set { _otherListReportButton = value; }
        }
        public event EventHandler OtherListReportButtonClick;

        /// <summary>
        /// Raises OtherListReportButtonClick with the report button as sender when at least one
        /// handler is attached.
        /// </summary>
        public virtual void OnOtherListReportButtonClick()
        {
            if (OtherListReportButtonClick != null)
            {
                OtherListReportButtonClick(OtherListReportButton, new EventArgs());
            }
        }

        /// <summary>
        /// Holds the Find, Go To, Select and Clear controls; the order in which those properties
        /// are first read is the order in which they are added to this group.
        /// </summary>
        public XtremeCommandBars.RibbonGroup FindOtherItemsGroup
        {
            get
            {
                if (_findOtherItemsGroup == null)
                {
                    // Shares FindGroupText as its caption and gets its id from nextControlId.
                    _findOtherItemsGroup = OtherTab.Groups.AddGroup(Properties.Resources.FindGroupText, nextControlId);
                }
                return _findOtherItemsGroup;
            }
            set { _findOtherItemsGroup = value; }
        }

        /// <summary>
        /// The Find button, created in FindOtherItemsGroup with ID_FIND_ICON on first read.
        /// </summary>
        public XtremeCommandBars.CommandBarButton FindOtherItemButton
        {
            get
            {
                if (_findOtherItemButton == null)
                {
                    _findOtherItemButton = addButton(FindOtherItemsGroup, Properties.Resources.FindButtonText);
                    _findOtherItemButton.IconId = ID_FIND_ICON;
                }
                return _findOtherItemButton;
            }
            set { _findOtherItemButton = value; }
        }

        /// <summary>
        /// Represents the 'other item find' button event handler
        /// </summary>
        public event EventHandler FindOtherItemButtonClick;

        /// <summary>
        /// Raises FindOtherItemButtonClick with FindOtherItemButton as sender.
        /// </summary>
        public virtual void OnFindOtherItemButtonClick()
        {
            if (FindOtherItemButtonClick != null)
            {
                FindOtherItemButtonClick(FindOtherItemButton, new EventArgs());
            }
        }

        // GotoOtherItem
        public XtremeCommandBars.CommandBarButton GoToOtherItemButton
        {
            // Creates the Go To button in FindOtherItemsGroup on first read, using the small goto
            // icon.
            get
            {
                if (_goToOtherItemButton == null)
                {
                    _goToOtherItemButton = addButton(FindOtherItemsGroup, Properties.Resources.GoToButtonText);
                    _goToOtherItemButton.IconId = ID_GOTO_SMALL_ICON;
                }
                return _goToOtherItemButton;
            }
            set { _goToOtherItemButton = value; }
        }
        public event EventHandler GoToOtherItemButtonClick;

        /// <summary>
        /// Raises GoToOtherItemButtonClick when subscribed, passing the Go To button.
        /// </summary>
        public virtual void OnGoToOtherItemButtonClick()
        {
            if (GoToOtherItemButtonClick != null)
            {
                GoToOtherItemButtonClick(GoToOtherItemButton, new EventArgs());
            }
        }

        // SelectOtherItem
        public XtremeCommandBars.CommandBarPopup SelectOtherItemButton
        {
            // Builds a popup instead of a plain button, and fills its menu in the same step, so
            // the popup and its three entries always appear together.
            get
            {
                if (_selectOtherItemButton == null)
                {
                    // addButtonPopUp returns a CommandBarPopup, whose CommandBar holds the
                    // drop-down entries added on the next lines.
                    _selectOtherItemButton = addButtonPopUp(FindOtherItemsGroup, Properties.Resources.SelectButtonText);
                    // Each entry is added as a plain button with its own id and caption; the two
                    // trailing null arguments are passed unchanged to Controls.Add.
                    _selectAllOtherItemButton = _selectOtherItemButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, Properties.Resources.SelectAllButtonText, null, null);
                    _selectNoneOtherItemButton = _selectOtherItemButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, Properties.Resources.SelectNoneButtonText, null, null);
                    _selectInvertedOtherItemButton = _selectOtherItemButton.CommandBar.Controls.Add(XtremeCommandBars.XTPControlType.xtpControlButton, nextControlId, Properties.Resources.SelectInvertButtonText, null, null);
                    // The icon is set after the entries are added; the order does not matter,
                    // since both happen before the popup is returned.
                    _selectOtherItemButton.IconId = ID_CURSOR_ICON;
                }
                return _selectOtherItemButton;
            }
            // Assigning a popup does not touch the three entry fields, so they keep pointing at
            // the entries built by the getter, or stay null if the getter never ran.
            set { _selectOtherItemButton = value; }
        }
        public event EventHandler SelectOtherItemButtonClick;

        /// <summary>
        /// Raises SelectOtherItemButtonClick with the popup as sender, creating the popup and its
        /// entries first if needed.
        /// </summary>
        public virtual void OnSelectOtherItemButtonClick()
        {
            if (SelectOtherItemButtonClick != null)
            {
                SelectOtherItemButtonClick(SelectOtherItemButton, new EventArgs());
            }
        }

        /// <summary>
        /// Read-only; the field is assigned only inside SelectOtherItemButton's getter, so this
        /// returns null until that property has been read once.
        /// </summary>
        public XtremeCommandBars.CommandBarControl SelectAllOtherItemButton
        {
            get { return _selectAllOtherItemButton; }
        }
        /// <summary>
        /// Same rule: null until SelectOtherItemButton has been read.
        /// </summary>
        public XtremeCommandBars.CommandBarControl SelectNoneOtherItemButton
        {
            get { return _selectNoneOtherItemButton; }
        }
        /// <summary>
        /// Same rule for the Invert entry.
        /// </summary>
        public XtremeCommandBars.CommandBarControl SelectInvertedOtherItemButton
        {
            get { return _selectInvertedOtherItemButton; }
        }
        public event EventHandler SelectAllOtherItemButtonClick;

        /// <summary>
        /// Unlike the other OnXxx methods, the sender here does not create anything; if the popup
        /// was never built, handlers receive a null sender.
        /// </summary>
        public virtual void OnSelectAllOtherItemButtonClick()
        {
            if (SelectAllOtherItemButtonClick != null)
            {
                SelectAllOtherItemButtonClick(SelectAllOtherItemButton, new EventArgs());
            }
        }

        public event EventHandler SelectNoneOtherItemButtonClick;

        /// <summary>
        /// Raises SelectNoneOtherItemButtonClick with the None entry, which may be null if the
        /// popup was never built.
        /// </summary>
        public virtual void OnSelectNoneOtherItemButtonClick()
        {
            if (SelectNoneOtherItemButtonClick != null)
            {
                SelectNoneOtherItemButtonClick(SelectNoneOtherItemButton, new EventArgs());
            }
        }

        public event EventHandler SelectInvertedOtherItemButtonClick;

        /// <summary>
        /// Raises SelectInvertedOtherItemButtonClick with the Invert entry, under the same null
        /// rule.
        /// </summary>
        public virtual void OnSelectInvertedOtherItemButtonClick()
        {
            if (SelectInvertedOtherItemButtonClick != null)
            {
                SelectInvertedOtherItemButtonClick(SelectInvertedOtherItemButton, new EventArgs());
            }
        }

        /// <summary>
        /// Clear Find button in FindOtherItemsGroup with ID_CLEAR_ICON, created on first read.
        /// </summary>
        public XtremeCommandBars.CommandBarButton ClearFindOtherItemButton
        {
            get
            {
                if (_clearFindOtherItemButton == null)
                {
                    _clearFindOtherItemButton = addButton(FindOtherItemsGroup, Properties.Resources.ClearFindButtonText);
                    _clearFindOtherItemButton.IconId = ID_CLEAR_ICON;
                }
                return _clearFindOtherItemButton;
            }
            set { _clearFindOtherItemButton = value; }
        }
        public event EventHandler ClearFindOtherItemButtonClick;

        /// <summary>
        /// Raises ClearFindOtherItemButtonClick when a handler is attached.
        /// </summary>
        public virtual void OnClearFindOtherItemButtonClick()
        {
            if (ClearFindOtherItemButtonClick != null)
            {
                ClearFindOtherItemButtonClick(FindOtherItemButton, new EventArgs());
            }
        }

        #endregion

        #region Technician tab wrapper functions

        /// <summary>
        /// Top of the technician chain: every technician group reads this property, so the tab is
        /// inserted into RibbonBar the first time any technician control is read.
        /// </summary>
        public XtremeCommandBars.RibbonTab TechnicianTab
        {
            get
            {
                if (_technicianTab == null)
                {
                    _technicianTab = RibbonBar.InsertTab(nextControlId, Properties.Resources.TechnicianTabText);
                }
                return _technicianTab;
            }
            set { _technicianTab = value; }
        }
        /// <summary>
        /// Represents the technician tab page click event handler
        /// </summary>
        public event EventHandler TechnicianTabClick;

        /// <summary>
        /// Raises TechnicianTabClick with the tab as sender, inserting the tab if it does not exist
        /// yet.
        /// </summary>
        public virtual void OnTechnicianTabClick()
        {
            if (TechnicianTabClick != null)
            {
                TechnicianTabClick(TechnicianTab, new EventArgs());
            }
        }

        /// <summary>
        /// The Common group on the Technician tab, holding New, Open, Delete and Refresh.
        /// </summary>
        public XtremeCommandBars.RibbonGroup CommonTechnicianGroup
        {
            get
            {
                if (_commonTechnicianGroup == null)
                {
                    _commonTechnicianGroup = TechnicianTab.Groups.AddGroup(Properties.Resources.CommonGroupText, nextControlId);
                    // ControlsGrouping is switched off once, at creation; a group supplied through
                    // the setter keeps its own setting.
                    _commonTechnicianGroup.ControlsGrouping = false;
                }
                return _commonTechnicianGroup;
            }
            set { _commonTechnicianGroup = value; }
        }

        /// <summary>
        /// Represents the 'technician new' control button
        /// </summary>
        public XtremeCommandBars.CommandBarButton NewTechnicianButton
        {
            // New Technician button in CommonTechnicianGroup, shown with its caption below the
            // icon.
            get
            {
                if (_newTechnicianButton == null)
                {
                    _newTechnicianButton = addButton(CommonTechnicianGroup, Properties.Resources.NewTechnicianButtonText);
                    _newTechnicianButton.IconId = ID_NEW_TECHNICIAN_ICON;
                    _newTechnicianButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _newTechnicianButton;
            }
            set { _newTechnicianButton = value; }
        }
        public event EventHandler NewTechnicianButtonClick;

        /// <summary>
        /// Raises NewTechnicianButtonClick with the New button as sender.
        /// </summary>
        public virtual void OnNewTechnicianButtonClick()
        {
            if (NewTechnicianButtonClick != null)
            {
                NewTechnicianButtonClick(NewTechnicianButton, new EventArgs());
            }
        }

        /// <summary>
        /// Represents the 'technician open' command button
        /// </summary>
        public XtremeCommandBars.CommandBarButton OpenTechnicianButton
        {
            // Open button in CommonTechnicianGroup; it keeps the default style, unlike New and
            // Delete.
            get
            {
                if (_openTechnicianButton == null)
                {
                    _openTechnicianButton = addButton(CommonTechnicianGroup, Properties.Resources.OpenButtonText);
                    _openTechnicianButton.IconId = ID_OPEN_ICON;
                }
                return _openTechnicianButton;
            }
            set { _openTechnicianButton = value; }
        }
        public event EventHandler OpenTechnicianButtonClick;

        /// <summary>
        /// Raises OpenTechnicianButtonClick when subscribed.
        /// </summary>
        public virtual void OnOpenTechnicianButtonClick()
        {
            if (OpenTechnicianButtonClick != null)
            {
                OpenTechnicianButtonClick(OpenTechnicianButton, new EventArgs());
            }
        }

        /// <summary>
        /// Represents the 'technician delete' button 
        /// </summary>
        public XtremeCommandBars.CommandBarButton DeleteTechnicianButton
        {
            // Delete button in CommonTechnicianGroup, with ID_DELETE_ICON and the caption-below
            // style.
            get
            {
                if (_deleteTechnicianButton == null)
                {
                    _deleteTechnicianButton = addButton(CommonTechnicianGroup, Properties.Resources.DeleteButtonText);
                    _deleteTechnicianButton.IconId = ID_DELETE_ICON;
                    _deleteTechnicianButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                }
                return _deleteTechnicianButton;
            }
            set { _deleteTechnicianButton = value; }
        }
        public event EventHandler DeleteTechnicianButtonClick;

        /// <summary>
        /// Raises DeleteTechnicianButtonClick with the Delete button as sender.
        /// </summary>
        public virtual void OnDeleteTechnicianButtonClick()
        {
            if (DeleteTechnicianButtonClick != null)
            {
                DeleteTechnicianButtonClick(DeleteTechnicianButton, new EventArgs());
            }
        }

        /// <summary>
        ///  Represents the 'technician refresh' button
        /// </summary>
        public XtremeCommandBars.CommandBarButton RefreshTechniciansButton
        {
            // Refresh button in CommonTechnicianGroup with ID_REFRESH_ICON, created on first read.
            get
            {
                if (_refreshTechniciansButton == null)
                {
                    _refreshTechniciansButton = addButton(CommonTechnicianGroup, Properties.Resources.RefreshButtonText);
                    _refreshTechniciansButton.IconId = ID_REFRESH_ICON;
                }
                return _refreshTechniciansButton;
            }
            set { _refreshTechniciansButton = value; }
        }

        public event EventHandler RefreshTechniciansButtonClick;

        /// <summary>
        /// Raises RefreshTechniciansButtonClick with the Refresh button as sender.
        /// </summary>
        public virtual void OnRefreshTechniciansButtonClick()
        {
            if (RefreshTechniciansButtonClick != null)
            {
                RefreshTechniciansButtonClick(RefreshTechniciansButton, new EventArgs());
            }
        }

        /// <summary>
        /// Display group on the Technician tab that holds the All, Active and Inactive filter
        /// buttons.
        /// </summary>
        public XtremeCommandBars.RibbonGroup DisplayTechniciansGroup
        {
            get
            {
                if (_displayTechniciansGroup == null)
                {
                    _displayTechniciansGroup = TechnicianTab.Groups.AddGroup(Properties.Resources.DisplayGroupText, nextControlId);
                }
                return _displayTechniciansGroup;
            }
            set { _displayTechniciansGroup = value; }
        }

        /// <summary>
        /// The All filter button for technicians, captioned AllButtonText and sharing the filter
        /// icon with Active and Inactive.
        /// </summary>
        public XtremeCommandBars.CommandBarButton DisplayTechniciansShowAllButton
        {
            get
            {
                if (_displayTechniciansShowAllButton == null)
                {
                    _displayTechniciansShowAllButton = addButton(DisplayTechniciansGroup, Properties.Resources.AllButtonText);
                    _displayTechniciansShowAllButton.IconId = ID_FILTER_SMALL_ICON;
                }
                return _displayTechniciansShowAllButton;
            }
            set { _displayTechniciansShowAllButton = value; }
        }

        #endregion

        #region Technician tab reports

        /// <summary>
        /// Reports group on the Technician tab, created on first read after TechnicianTab is
        /// resolved.
        /// </summary>
        public XtremeCommandBars.RibbonGroup TechnicianReportsGroup
        {
            get
            {
                if (_technicianReportsGroup == null)
                {
                    _technicianReportsGroup = TechnicianTab.Groups.AddGroup(Properties.Resources.ReportsGroupText, nextControlId);
                }
                return _technicianReportsGroup;
            }
            set { _technicianReportsGroup = value; }
        }
        /// <summary>
        /// Technician list report button in TechnicianReportsGroup; among the buttons here, only
        /// this one gets a tooltip.
        /// </summary>
        public XtremeCommandBars.CommandBarButton TechnicianListReportButton
        {
            get
            {
                if (_technicianListReportButton == null)
                {
                    _technicianListReportButton = addButton(TechnicianReportsGroup, Properties.Resources.TechnicianListButtonText);
                    _technicianListReportButton.IconId = ID_REPORT_ICON;
                    _technicianListReportButton.Style = XtremeCommandBars.XTPButtonStyle.xtpButtonIconAndCaptionBelow;
                    // The tooltip text comes from a resource string, so it is set once, when the
                    // button is created.
                    _technicianListReportButton.TooltipText = Properties.Resources.TechnicianListReportDescription;
                }
                return _technicianListReportButton;
            }
            set { _technicianListReportButton = value; }
        }
        #endregion
    }
}
