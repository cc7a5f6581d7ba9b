namespace MelriVio
{
    partial class CustomerSalesHistoryUserControl
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.DataGridView salesDataGridView;
        private System.Windows.Forms.Label totalLabel;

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
            this.salesDataGridView = new System.Windows.Forms.DataGridView();
            this.totalLabel = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.salesDataGridView)).BeginInit();
            this.SuspendLayout();
            // 
            // salesDataGridView
            // 
            this.salesDataGridView.AllowUserToAddRows = false;
            this.salesDataGridView.AllowUserToDeleteRows = false;
            this.salesDataGridView.BackgroundColor = System.Drawing.SystemColors.Window;
            this.salesDataGridView.ColumnCount = 7;
            this.salesDataGridView.Columns[0].HeaderText = "Date";
            this.salesDataGridView.Columns[1].HeaderText = "Number";
            this.salesDataGridView.Columns[2].HeaderText = "Type";
            this.salesDataGridView.Columns[3].AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.salesDataGridView.Columns[3].HeaderText = "Service Item";
            this.salesDataGridView.Columns[4].DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.salesDataGridView.Columns[4].HeaderText = "Subtotal";
            this.salesDataGridView.Columns[5].DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.salesDataGridView.Columns[5].HeaderText = "Taxes";
            this.salesDataGridView.Columns[6].DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.salesDataGridView.Columns[6].HeaderText = "Total";
            this.salesDataGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.salesDataGridView.Name = "salesDataGridView";
            this.salesDataGridView.ReadOnly = true;
            this.salesDataGridView.RowHeadersVisible = false;
            this.salesDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.salesDataGridView.TabIndex = 0;
            this.salesDataGridView.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.salesDataGridView_CellDoubleClick);
            // 
            // totalLabel
            // 
            this.totalLabel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.totalLabel.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.totalLabel.Name = "totalLabel";
            this.totalLabel.Size = new System.Drawing.Size(600, 23);
            this.totalLabel.TabIndex = 1;
            this.totalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // CustomerSalesHistoryUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.salesDataGridView);
            this.Controls.Add(this.totalLabel);
            this.Name = "CustomerSalesHistoryUserControl";
            this.Size = new System.Drawing.Size(600, 300);
            ((System.ComponentModel.ISupportInitialize)(this.salesDataGridView)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
