namespace MelriVio
{
    partial class CustomerHistoryUserControl
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.SplitContainer splitContainer1;
        private System.Windows.Forms.DataGridView historyDataGridView;
        private System.Windows.Forms.DataGridView detailDataGridView;
        private System.Windows.Forms.Label balanceLabel;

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
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.historyDataGridView = new System.Windows.Forms.DataGridView();
            this.detailDataGridView = new System.Windows.Forms.DataGridView();
            this.balanceLabel = new System.Windows.Forms.Label();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.historyDataGridView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.detailDataGridView)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Name = "splitContainer1";
            this.splitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.splitContainer1.Panel1.Controls.Add(this.historyDataGridView);
            this.splitContainer1.Panel2.Controls.Add(this.detailDataGridView);
            this.splitContainer1.Panel2Collapsed = true;
            this.splitContainer1.Size = new System.Drawing.Size(600, 277);
            this.splitContainer1.SplitterDistance = 180;
            this.splitContainer1.TabIndex = 0;
            // 
            // historyDataGridView
            // 
            this.historyDataGridView.AllowUserToAddRows = false;
            this.historyDataGridView.AllowUserToDeleteRows = false;
            this.historyDataGridView.BackgroundColor = System.Drawing.SystemColors.Window;
            this.historyDataGridView.ColumnCount = 7;
            this.historyDataGridView.Columns[0].HeaderText = "Date";
            this.historyDataGridView.Columns[1].HeaderText = "Type";
            this.historyDataGridView.Columns[2].HeaderText = "Method";
            this.historyDataGridView.Columns[3].AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.historyDataGridView.Columns[3].HeaderText = "Reference";
            this.historyDataGridView.Columns[4].HeaderText = "Receipt";
            this.historyDataGridView.Columns[5].DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.historyDataGridView.Columns[5].HeaderText = "Amount";
            this.historyDataGridView.Columns[6].DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.historyDataGridView.Columns[6].HeaderText = "Open Balance";
            this.historyDataGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.historyDataGridView.Name = "historyDataGridView";
            this.historyDataGridView.ReadOnly = true;
            this.historyDataGridView.RowHeadersVisible = false;
            this.historyDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.historyDataGridView.TabIndex = 0;
            this.historyDataGridView.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.historyDataGridView_CellDoubleClick);
            this.historyDataGridView.SelectionChanged += new System.EventHandler(this.historyDataGridView_SelectionChanged);
            // 
            // detailDataGridView
            // 
            this.detailDataGridView.AllowUserToAddRows = false;
            this.detailDataGridView.AllowUserToDeleteRows = false;
            this.detailDataGridView.BackgroundColor = System.Drawing.SystemColors.Window;
            this.detailDataGridView.ColumnCount = 4;
            this.detailDataGridView.Columns[0].HeaderText = "Date";
            this.detailDataGridView.Columns[1].HeaderText = "Type";
            this.detailDataGridView.Columns[2].AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.detailDataGridView.Columns[2].HeaderText = "Applied To / From";
            this.detailDataGridView.Columns[3].DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.detailDataGridView.Columns[3].HeaderText = "Amount";
            this.detailDataGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.detailDataGridView.Name = "detailDataGridView";
            this.detailDataGridView.ReadOnly = true;
            this.detailDataGridView.RowHeadersVisible = false;
            this.detailDataGridView.TabIndex = 0;
            // 
            // balanceLabel
            // 
            this.balanceLabel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.balanceLabel.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.balanceLabel.Name = "balanceLabel";
            this.balanceLabel.Size = new System.Drawing.Size(600, 23);
            this.balanceLabel.TabIndex = 1;
            this.balanceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // CustomerHistoryUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.balanceLabel);
            this.Name = "CustomerHistoryUserControl";
            this.Size = new System.Drawing.Size(600, 300);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            this.splitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.historyDataGridView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.detailDataGridView)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
