using System;
using System.Windows.Forms;

namespace MelriVio
{
    public class TechnicianForm : DataItemForm
    {
        private System.ComponentModel.IContainer components;
        private TechnicianUserControl dataItemUserControl;

        public TechnicianForm()
        {
            InitializeComponent();
            DataItemControl = dataItemUserControl;
            this.Icon = Properties.Resources.Technician_16x16.ToIcon(16, true);
        }

        private void TechnicianForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            dataItemUserControl.CloseRequested += (s, args) => Close();
            dataItemUserControl.DataChanged += (s, args) => updateRibbon();
            updateRibbon();
        }

        private void updateRibbon()
        {
            // Delete needs a saved technician and a role that may delete; saving needs edit rights.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.TechniciansCanDelete;
            ribbonBar.SaveQuickAccessButton.Enabled = Core.AuthenticatedUser.Role.TechniciansCanEdit;
            ribbonBar.SaveAndCloseEntityButton.Enabled = Core.AuthenticatedUser.Role.TechniciansCanEdit;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.dataItemUserControl = new TechnicianUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(927, 560);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // TechnicianForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(927, 705);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Technician";
            this.Name = "TechnicianForm";
            this.Text = "TechnicianForm";
            this.Load += new System.EventHandler(this.TechnicianForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
