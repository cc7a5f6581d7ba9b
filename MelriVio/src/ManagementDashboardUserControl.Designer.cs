namespace MelriVio.User_Controls.Management
{
    partial class ManagementDashboardUserControl
    {
        private System.ComponentModel.IContainer components = null;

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
            this.titleLabel = new System.Windows.Forms.Label();
            this.refreshLinkLabel = new System.Windows.Forms.LinkLabel();
            this.listView = new System.Windows.Forms.ListView();
            this.documentColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.todayCountColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.todayTotalColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.monthCountColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.monthTotalColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.SuspendLayout();
            // 
            // titleLabel
            // 
            this.titleLabel.Dock = System.Windows.Forms.DockStyle.Top;
            this.titleLabel.Font = new System.Drawing.Font("Segoe UI", 14F);
            this.titleLabel.Name = "titleLabel";
            this.titleLabel.Size = new System.Drawing.Size(500, 36);
            this.titleLabel.Text = "Documents";
            // 
            // refreshLinkLabel
            // 
            this.refreshLinkLabel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.refreshLinkLabel.Name = "refreshLinkLabel";
            this.refreshLinkLabel.Size = new System.Drawing.Size(500, 20);
            this.refreshLinkLabel.TabIndex = 1;
            this.refreshLinkLabel.TabStop = true;
            this.refreshLinkLabel.Text = "Refresh";
            this.refreshLinkLabel.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.refreshLinkLabel_LinkClicked);
            // 
            // listView
            // 
            this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.documentColumnHeader,
            this.todayCountColumnHeader,
            this.todayTotalColumnHeader,
            this.monthCountColumnHeader,
            this.monthTotalColumnHeader});
            this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.listView.FullRowSelect = true;
            this.listView.Name = "listView";
            this.listView.TabIndex = 0;
            this.listView.UseCompatibleStateImageBehavior = false;
            this.listView.View = System.Windows.Forms.View.Details;
            this.documentColumnHeader.Text = "Document";
            this.documentColumnHeader.Width = 140;
            this.todayCountColumnHeader.Text = "Today";
            this.todayCountColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.todayTotalColumnHeader.Text = "Today's Total";
            this.todayTotalColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.todayTotalColumnHeader.Width = 100;
            this.monthCountColumnHeader.Text = "This Month";
            this.monthCountColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.monthCountColumnHeader.Width = 80;
            this.monthTotalColumnHeader.Text = "Month's Total";
            this.monthTotalColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.monthTotalColumnHeader.Width = 100;
            // 
            // ManagementDashboardUserControl
            // 
            this.Controls.Add(this.listView);
            this.Controls.Add(this.refreshLinkLabel);
            this.Controls.Add(this.titleLabel);
            this.Name = "ManagementDashboardUserControl";
            this.Size = new System.Drawing.Size(500, 300);
            this.Load += new System.EventHandler(this.ManagementDashboardUserControl_Load);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label titleLabel;
        private System.Windows.Forms.LinkLabel refreshLinkLabel;
        private System.Windows.Forms.ListView listView;
        private System.Windows.Forms.ColumnHeader documentColumnHeader;
        private System.Windows.Forms.ColumnHeader todayCountColumnHeader;
        private System.Windows.Forms.ColumnHeader todayTotalColumnHeader;
        private System.Windows.Forms.ColumnHeader monthCountColumnHeader;
        private System.Windows.Forms.ColumnHeader monthTotalColumnHeader;
    }
}
