namespace MelriVio
{
    partial class TechnicianListUserControl
    {
        private void InitializeComponent()
        {
            this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.nameColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.cityColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.phone1ColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.emailColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.activeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.SuspendLayout();
            // 
            // column headers: Tag names the Technician property shown
            // 
            this.idColumnHeader.Tag = "Id";
            this.idColumnHeader.Text = "#";
            this.nameColumnHeader.Tag = "Name";
            this.nameColumnHeader.Text = "Name";
            this.nameColumnHeader.Width = 200;
            this.cityColumnHeader.Tag = "City";
            this.cityColumnHeader.Text = "City";
            this.cityColumnHeader.Width = 100;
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
            this.cityColumnHeader,
            this.phone1ColumnHeader,
            this.emailColumnHeader,
            this.activeColumnHeader});
            // 
            // TechnicianListUserControl
            // 
            this.Name = "TechnicianListUserControl";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ColumnHeader idColumnHeader;
        private System.Windows.Forms.ColumnHeader nameColumnHeader;
        private System.Windows.Forms.ColumnHeader cityColumnHeader;
        private System.Windows.Forms.ColumnHeader phone1ColumnHeader;
        private System.Windows.Forms.ColumnHeader emailColumnHeader;
        private System.Windows.Forms.ColumnHeader activeColumnHeader;
    }
}
