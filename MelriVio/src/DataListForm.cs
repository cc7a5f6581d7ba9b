/*
 * Wraps one DataListUserControl in a window whose ribbon commands call it: New calls Add, Delete
 * calls Delete, and Save and Save and Close call Save. OnLoad builds the ribbon and attaches the
 * handlers, but only at run time, and it reads ShowSave, ShowSaveAndClose and DataListName only at
 * that point. DataListControl must be set before any ribbon button is clicked, because every
 * handler calls it.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Window around one DataListUserControl with the entity ribbon tab: New, Delete, Save and
    /// Save and Close act on the hosted list.
    /// </summary>
    public partial class DataListForm : Form
    {
        /// <summary>
        /// Backs DataListName; the window title is kept in step by the setter.
        /// </summary>
        string dataListName;

        public DataListForm()
        {
            InitializeComponent();
            ribbonBar = new RibbonBarWrapper(this.CommandBar);
            ShowSave = true;
            ShowSaveAndClose = true;
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DataListUserControl DataListControl { get; set; }

        public string DataListName
        {
            get { return dataListName; }
            // The ribbon tab caption copies this value only in OnLoad, so a later change renames
            // the window but not the tab.
            set { dataListName = value; Text = value; }
        }

        /// <summary>
        /// Read once in OnLoad, so it has to be set before the form loads.
        /// </summary>
        [DefaultValue(true)]
        public bool ShowSave { get; set; }

        [DefaultValue(true)]
        public bool ShowSaveAndClose { get; set; }

        protected override void OnLoad(EventArgs e)
        {
            // In the designer no ribbon is built and no handler is attached.
            if (!DesignMode)
            {
                ribbonBar.CreateRibbonBar();
                ribbonBar.CreateEntityTab();
                ribbonBar.EntityTab.Caption = DataListName;
                ribbonBar.SaveAndCloseEntityButton.Visible = ShowSaveAndClose;
                // With ShowSave off, there is no quick-access Save button and no Ctrl+S shortcut.
                if (ShowSave)
                {
                    ribbonBar.CreateQuickSave();
                    ribbonBar.AddShortcut(ribbonBar.SaveQuickAccessButton, "Ctrl+S");
                    ribbonBar.SaveQuickAccessButtonClick += ribbonBar_SaveQuickAccessButtonClick;
                }
                ribbonBar.EntityTab.Selected = true;
                ribbonBar.SaveAndCloseEntityButtonClick += ribbonBar_SaveAndCloseEntityButtonClick;
                ribbonBar.NewEntityButtonClick += ribbonBar_NewEntityButtonClick;
                ribbonBar.DeleteEntityButtonClick += ribbonBar_DeleteEntityButtonClick;
            }
            // Load subscribers run inside base.OnLoad, so they see the ribbon already built and
            // captioned.
            base.OnLoad(e);
        }

        void ribbonBar_SaveQuickAccessButtonClick(object sender, EventArgs e)
        {
            DataListControl.Save();
        }

        void ribbonBar_SaveAndCloseEntityButtonClick(object sender, EventArgs e)
        {
            // The window stays open with its edits when Save returns false, for example after a
            // failed validation or a cancelled save.
            if (DataListControl.Save())
                Close();
        }

        void ribbonBar_NewEntityButtonClick(object sender, EventArgs e)
        {
            DataListControl.Add();
        }

        void ribbonBar_DeleteEntityButtonClick(object sender, EventArgs e)
        {
            DataListControl.Delete();
        }
    }
}
