namespace MelriVio
{
    partial class OtherItemListUserControl
    {
        private void InitializeComponent()
        {
            this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.nameColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.costColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.priceColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.activeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.SuspendLayout();
            // 
            // column headers: Tag names the OtherItem property shown
            // 
            this.idColumnHeader.Tag = "Id";
            this.idColumnHeader.Text = "#";
            this.nameColumnHeader.Tag = "Name";
            this.nameColumnHeader.Text = "Name";
            this.nameColumnHeader.Width = 250;
            this.costColumnHeader.Tag = "OurCost";
            this.costColumnHeader.Text = "Cost";
            this.costColumnHeader.Width = 70;
            this.priceColumnHeader.Tag = "SellingPrice1";
            this.priceColumnHeader.Text = "Price";
            this.priceColumnHeader.Width = 70;
            this.activeColumnHeader.Tag = "Inactive";
            this.activeColumnHeader.Text = "Active";
            this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.idColumnHeader,
            this.nameColumnHeader,
            this.costColumnHeader,
            this.priceColumnHeader,
            this.activeColumnHeader});
            // 
            // OtherItemListUserControl
            // 
            this.Name = "OtherItemListUserControl";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ColumnHeader idColumnHeader;
        private System.Windows.Forms.ColumnHeader nameColumnHeader;
        private System.Windows.Forms.ColumnHeader costColumnHeader;
        private System.Windows.Forms.ColumnHeader priceColumnHeader;
        private System.Windows.Forms.ColumnHeader activeColumnHeader;
    }
}
