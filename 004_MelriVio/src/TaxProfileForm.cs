using System;
using System.Windows.Forms;

namespace MelriVio
{
    public class TaxProfileForm : DataItemForm
    {
        private System.ComponentModel.IContainer components;
        private TaxProfileUserControl dataItemUserControl;

        public TaxProfileForm()
        {
            InitializeComponent();
            DataItemControl = dataItemUserControl;
            this.Icon = Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        private void TaxProfileForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            dataItemUserControl.CloseRequested += (s, args) => Close();
            dataItemUserControl.DataChanged += (s, args) => updateRibbon();
            updateRibbon();
        }

        private void updateRibbon()
        {
            // A profile can only be deleted once it has been saved.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0;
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
            this.dataItemUserControl = new TaxProfileUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(520, 300);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // TaxProfileForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(520, 445);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Tax Profile";
            this.Name = "TaxProfileForm";
            this.Text = "TaxProfileForm";
            this.Load += new System.EventHandler(this.TaxProfileForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
