namespace MelriVio
{
    partial class CustomerListUserControl
    {
        private void InitializeComponent()
        {
            this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.nameColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.addressColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.cityColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.provinceColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.postalCodeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.phone1ColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.emailColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.activeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.estimateToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.orderToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.serviceItemToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.SuspendLayout();
            // 
            // column headers: Tag names the Customer property shown
            // 
            this.idColumnHeader.Tag = "Id";
            this.idColumnHeader.Text = "#";
            this.nameColumnHeader.Tag = "FullName";
            this.nameColumnHeader.Text = "Name";
            this.nameColumnHeader.Width = 180;
            this.addressColumnHeader.Tag = "Address";
            this.addressColumnHeader.Text = "Address";
            this.addressColumnHeader.Width = 160;
            this.cityColumnHeader.Tag = "City";
            this.cityColumnHeader.Text = "City";
            this.cityColumnHeader.Width = 100;
            this.provinceColumnHeader.Tag = "Province";
            this.provinceColumnHeader.Text = "Province";
            this.postalCodeColumnHeader.Tag = "PostalCode";
            this.postalCodeColumnHeader.Text = "Postal Code";
            this.phone1ColumnHeader.Tag = "Phone1";
            this.phone1ColumnHeader.Text = "Phone";
            this.phone1ColumnHeader.Width = 100;
            this.emailColumnHeader.Tag = "Email";
            this.emailColumnHeader.Text = "Email";
            this.emailColumnHeader.Width = 150;
            this.activeColumnHeader.Tag = "Inactive";
            this.activeColumnHeader.Text = "Active";
            this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.idColumnHeader,
            this.nameColumnHeader,
            this.addressColumnHeader,
            this.cityColumnHeader,
            this.provinceColumnHeader,
            this.postalCodeColumnHeader,
            this.phone1ColumnHeader,
            this.emailColumnHeader,
            this.activeColumnHeader});
            // 
            // extra menu items
            // 
            this.estimateToolStripMenuItem.Name = "estimateToolStripMenuItem";
            this.estimateToolStripMenuItem.Text = "New &Estimate";
            this.estimateToolStripMenuItem.Click += new System.EventHandler(this.estimateToolStripMenuItem_Click);
            this.orderToolStripMenuItem.Name = "orderToolStripMenuItem";
            this.orderToolStripMenuItem.Text = "New O&rder";
            this.orderToolStripMenuItem.Click += new System.EventHandler(this.orderToolStripMenuItem_Click);
            this.serviceItemToolStripMenuItem.Name = "serviceItemToolStripMenuItem";
            this.serviceItemToolStripMenuItem.Text = "New &Service Item";
            this.serviceItemToolStripMenuItem.Click += new System.EventHandler(this.serviceItemToolStripMenuItem_Click);
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.toolStripSeparator1,
            this.estimateToolStripMenuItem,
            this.orderToolStripMenuItem,
            this.serviceItemToolStripMenuItem});
            this.contextMenuStrip1.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStrip1_Opening);
            // 
            // CustomerListUserControl
            // 
            this.Name = "CustomerListUserControl";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ColumnHeader idColumnHeader;
        private System.Windows.Forms.ColumnHeader nameColumnHeader;
        private System.Windows.Forms.ColumnHeader addressColumnHeader;
        private System.Windows.Forms.ColumnHeader cityColumnHeader;
        private System.Windows.Forms.ColumnHeader provinceColumnHeader;
        private System.Windows.Forms.ColumnHeader postalCodeColumnHeader;
        private System.Windows.Forms.ColumnHeader phone1ColumnHeader;
        private System.Windows.Forms.ColumnHeader emailColumnHeader;
        private System.Windows.Forms.ColumnHeader activeColumnHeader;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem estimateToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem orderToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem serviceItemToolStripMenuItem;
    }
}
