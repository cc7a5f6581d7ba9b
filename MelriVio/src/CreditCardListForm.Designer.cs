namespace MelriVio
{
    partial class CreditCardListForm
    {
        private System.ComponentModel.IContainer components;
        private DataItemListUserControl dataItemListUserControl1;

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
            this.dataItemListUserControl1 = new DataItemListUserControl();
            this.SuspendLayout();
            // 
            // dataItemListUserControl1
            // 
            this.dataItemListUserControl1.DisplayMember = "Name";
            this.dataItemListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dataItemListUserControl1.Location = new System.Drawing.Point(0, 145);
            this.dataItemListUserControl1.Name = "dataItemListUserControl1";
            this.dataItemListUserControl1.Size = new System.Drawing.Size(860, 538);
            this.dataItemListUserControl1.TabIndex = 2;
            // 
            // CreditCardListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.dataItemListUserControl1);
            this.DataListName = "Credit Cards";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "CreditCardListForm";
            this.Text = "Credit Cards";
            this.Load += new System.EventHandler(this.CreditCardListForm_Load);
            this.Controls.SetChildIndex(this.dataItemListUserControl1, 0);
            this.ResumeLayout(false);
        }
    }
}
