namespace MelriVio
{
    partial class UserListForm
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
            this.dataItemListUserControl1.DisplayMember = "UserName";
            this.dataItemListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dataItemListUserControl1.Location = new System.Drawing.Point(0, 145);
            this.dataItemListUserControl1.Name = "dataItemListUserControl1";
            this.dataItemListUserControl1.Size = new System.Drawing.Size(860, 538);
            this.dataItemListUserControl1.TabIndex = 2;
            // 
            // UserListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.dataItemListUserControl1);
            this.DataListName = "Users";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "UserListForm";
            this.Text = "Users";
            this.Load += new System.EventHandler(this.UserListForm_Load);
            this.Controls.SetChildIndex(this.dataItemListUserControl1, 0);
            this.ResumeLayout(false);
        }
    }
}
