namespace MelriVio
{
    partial class TaxProfileListForm
    {
        private System.ComponentModel.IContainer components;
        private TaxProfileListUserControl taxProfileListUserControl1;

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
            this.taxProfileListUserControl1 = new TaxProfileListUserControl();
            this.SuspendLayout();
            // 
            // taxProfileListUserControl1
            // 
            this.taxProfileListUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.taxProfileListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.taxProfileListUserControl1.FindString = null;
            this.taxProfileListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.taxProfileListUserControl1.Location = new System.Drawing.Point(0, 145);
            this.taxProfileListUserControl1.Name = "taxProfileListUserControl1";
            this.taxProfileListUserControl1.Size = new System.Drawing.Size(860, 538);
            this.taxProfileListUserControl1.TabIndex = 2;
            // 
            // TaxProfileListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.taxProfileListUserControl1);
            this.DataListName = "Tax Profiles";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "TaxProfileListForm";
            this.ShowSave = false;
            this.ShowSaveAndClose = false;
            this.Text = "Tax Profiles";
            this.Load += new System.EventHandler(this.TaxProfileListForm_Load);
            this.Controls.SetChildIndex(this.taxProfileListUserControl1, 0);
            this.ResumeLayout(false);
        }
    }
}
