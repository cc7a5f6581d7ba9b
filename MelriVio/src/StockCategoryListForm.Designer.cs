namespace MelriVio
{
    partial class StockCategoryListForm
    {
        private System.ComponentModel.IContainer components;
        private StockCategoryListUserControl stockCategoryListUserControl1;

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
            this.stockCategoryListUserControl1 = new StockCategoryListUserControl();
            this.SuspendLayout();
            // 
            // stockCategoryListUserControl1
            // 
            this.stockCategoryListUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.stockCategoryListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.stockCategoryListUserControl1.FindString = null;
            this.stockCategoryListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.stockCategoryListUserControl1.Location = new System.Drawing.Point(0, 145);
            this.stockCategoryListUserControl1.Name = "stockCategoryListUserControl1";
            this.stockCategoryListUserControl1.Size = new System.Drawing.Size(860, 538);
            this.stockCategoryListUserControl1.TabIndex = 2;
            // 
            // StockCategoryListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.stockCategoryListUserControl1);
            this.DataListName = "Stock Categories";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "StockCategoryListForm";
            this.ShowSave = false;
            this.ShowSaveAndClose = false;
            this.Text = "Stock Categories";
            this.Load += new System.EventHandler(this.StockCategoryListForm_Load);
            this.Controls.SetChildIndex(this.stockCategoryListUserControl1, 0);
            this.ResumeLayout(false);
        }
    }
}
