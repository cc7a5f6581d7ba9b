namespace MelriVio
{
    partial class LabourItemsForm
    {
        private System.ComponentModel.IContainer components;
        private LabourUserControl dataItemUserControl;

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
            this.dataItemUserControl = new LabourUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(860, 538);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // LabourItemsForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Labour Items";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "LabourItemsForm";
            this.ShowDelete = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Labour Items";
            this.Load += new System.EventHandler(this.LabourItemsForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
