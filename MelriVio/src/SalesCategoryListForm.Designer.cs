namespace MelriVio
{
    partial class SalesCategoryListForm
    {
        private System.ComponentModel.IContainer components;
        private SalesCategoryListUserControl salesCategoryListUserControl1;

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
            this.salesCategoryListUserControl1 = new SalesCategoryListUserControl();
            this.SuspendLayout();
            // 
            // salesCategoryListUserControl1
            // 
            this.salesCategoryListUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.salesCategoryListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.salesCategoryListUserControl1.FindString = null;
            this.salesCategoryListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.salesCategoryListUserControl1.Location = new System.Drawing.Point(0, 145);
            this.salesCategoryListUserControl1.Name = "salesCategoryListUserControl1";
            this.salesCategoryListUserControl1.Size = new System.Drawing.Size(860, 538);
            this.salesCategoryListUserControl1.TabIndex = 2;
            // 
            // SalesCategoryListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.salesCategoryListUserControl1);
            this.DataListName = "Sales Categories";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "SalesCategoryListForm";
            this.ShowSave = false;
            this.ShowSaveAndClose = false;
            this.Text = "Sales Categories";
            this.Load += new System.EventHandler(this.SalesCategoryListForm_Load);
            this.Controls.SetChildIndex(this.salesCategoryListUserControl1, 0);
            this.ResumeLayout(false);
        }
    }
}
