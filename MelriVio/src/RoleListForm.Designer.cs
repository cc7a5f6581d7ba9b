namespace MelriVio
{
    partial class RoleListForm
    {
        private System.ComponentModel.IContainer components;
        private DataItemListUserControl dataItemListUserControl1;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem duplicateToolStripMenuItem;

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
            this.components = new System.ComponentModel.Container();
            this.dataItemListUserControl1 = new DataItemListUserControl();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.duplicateToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.contextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // dataItemListUserControl1
            // 
            this.dataItemListUserControl1.DisplayMember = "FriendlyName";
            this.dataItemListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.dataItemListUserControl1.Location = new System.Drawing.Point(0, 145);
            this.dataItemListUserControl1.Name = "dataItemListUserControl1";
            this.dataItemListUserControl1.Size = new System.Drawing.Size(860, 538);
            this.dataItemListUserControl1.TabIndex = 2;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] { this.duplicateToolStripMenuItem });
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(125, 26);
            // 
            // duplicateToolStripMenuItem
            // 
            this.duplicateToolStripMenuItem.Name = "duplicateToolStripMenuItem";
            this.duplicateToolStripMenuItem.Size = new System.Drawing.Size(124, 22);
            this.duplicateToolStripMenuItem.Text = "&Duplicate";
            this.duplicateToolStripMenuItem.Click += new System.EventHandler(this.duplicateToolStripMenuItem_Click);
            // 
            // RoleListForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(860, 683);
            this.Controls.Add(this.dataItemListUserControl1);
            this.DataListName = "Roles";
            this.Location = new System.Drawing.Point(0, 0);
            this.Name = "RoleListForm";
            this.Text = "Roles";
            this.Load += new System.EventHandler(this.RoleListForm_Load);
            this.Controls.SetChildIndex(this.dataItemListUserControl1, 0);
            this.contextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
