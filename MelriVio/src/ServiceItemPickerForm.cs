/*
 * The form closes with OK only from the ItemSelected handler, which stores the list's selection
 * first. The OK button calls the list's SetSelectedItem rather than closing directly. Cancel and
 * Escape close through CancelButton, leaving SelectedItem null.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Modal service item picker around ServiceItemPickListUserControl; with CustomerId set it
    /// opens on that customer's items.
    /// </summary>
    public class ServiceItemPickerForm : Form
    {
        private ServiceItemPickListUserControl pickListUserControl;
        private Button okButton;
        private Button cancelButton;

        public ServiceItemPickerForm()
        {
            InitializeComponent();
            this.Text = "Find " + EditionWrapper.GetValue(ValueKind.ServiceItem);
        }

        public int? CustomerId
        {
            get { return pickListUserControl.CustomerId; }
            set { pickListUserControl.CustomerId = value; }
        }

        public object SelectedItem { get; private set; }

        private void pickListUserControl_ItemSelected(object sender, EventArgs e)
        {
            SelectedItem = pickListUserControl.SelectedItem;
            // Setting DialogResult closes the modal dialog, so SelectedItem must be set before it
            // for the caller to read after ShowDialog returns.
            DialogResult = DialogResult.OK;
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            // The list may still be loading in the background.
            pickListUserControl.CancelLoadCache();
            base.OnFormClosing(e);
        }

        private void InitializeComponent()
        {
            var bottomPanel = new Panel();
            this.pickListUserControl = new ServiceItemPickListUserControl();
            this.okButton = new Button();
            this.cancelButton = new Button();
            this.SuspendLayout();
            // 
            // pickListUserControl
            // 
            this.pickListUserControl.Dock = DockStyle.Fill;
            this.pickListUserControl.Name = "pickListUserControl";
            this.pickListUserControl.ItemSelected += new EventHandler(this.pickListUserControl_ItemSelected);
            // 
            // bottomPanel
            // 
            this.okButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.okButton.Location = new System.Drawing.Point(614, 8);
            this.okButton.Name = "okButton";
            this.okButton.Text = "OK";
            this.okButton.Click += (s, e) => pickListUserControl.SetSelectedItem();
            this.cancelButton.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            this.cancelButton.DialogResult = DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(695, 8);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Text = "Cancel";
            bottomPanel.Controls.Add(this.okButton);
            bottomPanel.Controls.Add(this.cancelButton);
            bottomPanel.Dock = DockStyle.Bottom;
            bottomPanel.Height = 40;
            // 
            // ServiceItemPickerForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(780, 480);
            this.Controls.Add(this.pickListUserControl);
            this.Controls.Add(bottomPanel);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.Icon = Properties.Resources.FindHS.ToIcon(16, true);
            this.MinimizeBox = false;
            this.Name = "ServiceItemPickerForm";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.ResumeLayout(false);
        }
    }
}
