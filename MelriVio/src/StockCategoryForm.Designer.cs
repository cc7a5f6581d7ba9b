namespace MelriVio
{
    partial class StockCategoryForm
    {
        private System.ComponentModel.IContainer components;
        private StockCategoryUserControl dataItemUserControl;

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
            this.dataItemUserControl = new StockCategoryUserControl();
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
            this.dataItemUserControl.Size = new System.Drawing.Size(710, 405);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // StockCategoryForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(710, 550);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Stock Category";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "StockCategoryForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "StockCategoryForm";
            this.Load += new System.EventHandler(this.StockCategoryForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
