namespace MelriVio
{
    partial class StockItemListUserControl
    {
        private void InitializeComponent()
        {
            this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.codeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.nameColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.supplierCodeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.manufacturerColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.locationColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.costColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.priceColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.activeColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.SuspendLayout();
            // 
            // column headers: Tag names the StockItem property shown
            // 
            this.idColumnHeader.Tag = "Id";
            this.idColumnHeader.Text = "#";
            this.codeColumnHeader.Tag = "InternalCodeNumber";
            this.codeColumnHeader.Text = "Code";
            this.codeColumnHeader.Width = 100;
            this.nameColumnHeader.Tag = "Name";
            this.nameColumnHeader.Text = "Name";
            this.nameColumnHeader.Width = 200;
            this.supplierCodeColumnHeader.Tag = "SupplierCodeNumber";
            this.supplierCodeColumnHeader.Text = "Supplier Code";
            this.supplierCodeColumnHeader.Width = 100;
            this.manufacturerColumnHeader.Tag = "Manufacturer";
            this.manufacturerColumnHeader.Text = "Manufacturer";
            this.manufacturerColumnHeader.Width = 100;
            this.locationColumnHeader.Tag = "Location";
            this.locationColumnHeader.Text = "Location";
            this.locationColumnHeader.Width = 80;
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
            this.codeColumnHeader,
            this.nameColumnHeader,
            this.supplierCodeColumnHeader,
            this.manufacturerColumnHeader,
            this.locationColumnHeader,
            this.costColumnHeader,
            this.priceColumnHeader,
            this.activeColumnHeader});
            // 
            // StockItemListUserControl
            // 
            this.Name = "StockItemListUserControl";
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.ColumnHeader idColumnHeader;
        private System.Windows.Forms.ColumnHeader codeColumnHeader;
        private System.Windows.Forms.ColumnHeader nameColumnHeader;
        private System.Windows.Forms.ColumnHeader supplierCodeColumnHeader;
        private System.Windows.Forms.ColumnHeader manufacturerColumnHeader;
        private System.Windows.Forms.ColumnHeader locationColumnHeader;
        private System.Windows.Forms.ColumnHeader costColumnHeader;
        private System.Windows.Forms.ColumnHeader priceColumnHeader;
        private System.Windows.Forms.ColumnHeader activeColumnHeader;
    }
}
