using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Window around one DataItemUserControl with the entity ribbon tab: Save, Save and Close,
    /// New and Delete act on the hosted control; the title is DataItemName and DisplayText.
    /// </summary>
    public partial class DataItemForm : Form
    {
        DataItemUserControl dataItemControl;
        string dataItemName;

        public event EventHandler SaveChanges;
        public event EventHandler Deleted;

        public DataItemForm()
        {
            InitializeComponent();
            ribbonBar = new RibbonBarWrapper(this.CommandBar);
            ShowDelete = true;
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public DataItemUserControl DataItemControl
        {
            get { return dataItemControl; }
            set
            {
                if (dataItemControl != null)
                    dataItemControl.DataChanged -= dataItemControl_DataChanged;
                dataItemControl = value;
                if (dataItemControl != null)
                    dataItemControl.DataChanged += dataItemControl_DataChanged;
            }
        }

        public string DataItemName
        {
            get { return dataItemName; }
            set { dataItemName = value; UpdateDisplayText(); }
        }

        [DefaultValue(true)]
        public bool ShowDelete { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int Id
        {
            get { return DataItemControl == null ? 0 : DataItemControl.Id; }
            set
            {
                DataItemControl.Id = value;
                UpdateDisplayText();
            }
        }

        public virtual void Add()
        {
            DataItemControl.Add();
            UpdateDisplayText();
        }

        public void UpdateDisplayText()
        {
            Text = DataItemControl == null ? DataItemName : string.Format("{0} - {1}", DataItemName, DataItemControl.DisplayText);
        }

        /// <summary>
        /// Places the record control below the ribbon in a window sized to it. Once loaded, the form
        /// closes when the control asks, and UpdateRibbon runs then and after every data change.
        /// </summary>
        protected void HostControl(DataItemUserControl control, string name, int width, int height)
        {
            this.SuspendLayout();
            control.BackColor = Color.FromArgb(233, 237, 241);
            control.Dock = DockStyle.Fill;
            control.Location = new Point(0, 145);
            control.Name = "dataItemUserControl";
            control.Padding = new Padding(10);
            control.Size = new Size(width, height);
            control.TabIndex = 2;
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(width, height + 145);
            this.Controls.Add(control);
            this.DataItemName = name;
            this.Name = GetType().Name;
            this.Text = GetType().Name;
            this.Load += (s, e) =>
            {
                if (DesignMode)
                    return;
                control.CloseRequested += (s2, e2) => Close();
                control.DataChanged += (s2, e2) => UpdateRibbon();
                SetUpRibbon();
                UpdateRibbon();
            };
            this.Controls.SetChildIndex(control, 0);
            this.ResumeLayout(false);
            DataItemControl = control;
        }

        /// <summary>
        /// Adds a hosted form's own ribbon buttons, on load before the first UpdateRibbon.
        /// </summary>
        protected virtual void SetUpRibbon()
        {
        }

        /// <summary>
        /// Sets a hosted form's ribbon to the record and the user's role.
        /// </summary>
        protected virtual void UpdateRibbon()
        {
        }

        /// <summary>
        /// Delete needs a saved record and a role that may delete; saving needs edit rights.
        /// </summary>
        protected void ShowRoleRights(bool canEdit, bool canDelete)
        {
            ribbonBar.DeleteEntityButton.Visible = Id > 0 && canDelete;
            ribbonBar.SaveQuickAccessButton.Enabled = canEdit;
            ribbonBar.SaveAndCloseEntityButton.Enabled = canEdit;
        }

        protected void OnSaveChanges()
        {
            if (SaveChanges != null)
                SaveChanges(this, EventArgs.Empty);
        }

        protected void OnDeleted()
        {
            if (Deleted != null)
                Deleted(this, EventArgs.Empty);
        }

        /// <summary>
        /// The ribbon is built before the Load handlers of derived forms run, so they can rearrange
        /// it.
        /// </summary>
        protected override void OnLoad(EventArgs e)
        {
            if (!DesignMode)
            {
                ribbonBar.CreateRibbonBar();
                ribbonBar.CreateEntityTab();
                ribbonBar.CreateQuickSave();
                ribbonBar.DeleteEntityButton.Visible = ShowDelete;
                ribbonBar.EntityTab.Selected = true;
                ribbonBar.SaveQuickAccessButtonClick += ribbonBar_SaveQuickAccessButtonClick;
                ribbonBar.SaveAndCloseEntityButtonClick += ribbonBar_SaveAndCloseEntityButtonClick;
                ribbonBar.NewEntityButtonClick += ribbonBar_NewEntityButtonClick;
                ribbonBar.DeleteEntityButtonClick += ribbonBar_DeleteEntityButtonClick;
                ribbonBar.AddShortcut(ribbonBar.SaveQuickAccessButton, "Ctrl+S");
                UpdateDisplayText();
            }
            base.OnLoad(e);
        }

        void dataItemControl_DataChanged(object sender, EventArgs e)
        {
            UpdateDisplayText();
        }

        void ribbonBar_SaveQuickAccessButtonClick(object sender, EventArgs e)
        {
            if (DataItemControl.Save())
                OnSaveChanges();
        }

        void ribbonBar_SaveAndCloseEntityButtonClick(object sender, EventArgs e)
        {
            if (!DataItemControl.Save())
                return;
            OnSaveChanges();
            Close();
        }

        /// <summary>
        /// Opens a new window of the same kind on a new record; this one stays open.
        /// </summary>
        void ribbonBar_NewEntityButtonClick(object sender, EventArgs e)
        {
            var form = (DataItemForm)Activator.CreateInstance(GetType());
            form.Add();
            form.Show();
        }

        void ribbonBar_DeleteEntityButtonClick(object sender, EventArgs e)
        {
            if (MessageBox.Show(Resources.ConfirmDeleteItemText, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;
            if (!DataItemControl.Delete())
                return;
            OnDeleted();
            Close();
        }
    }
}
