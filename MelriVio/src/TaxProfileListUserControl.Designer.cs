namespace MelriVio
{
	partial class TaxProfileListUserControl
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
			this.components = new System.ComponentModel.Container();
			this.statusStrip1 = new System.Windows.Forms.StatusStrip();
			this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
			this.toolStripProgressBar1 = new System.Windows.Forms.ToolStripProgressBar();
			this.listView = new System.Windows.Forms.ListView();
			this.idColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.nameColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.tax1NameColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.tax1RateColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.tax2NameColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.tax2RateColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.tax2OnTax1ColumnHeader = new System.Windows.Forms.ColumnHeader();
			this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.editToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
			this.deleteToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
			this.refreshToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
			this.alphaPanelUserControl1 = new MelriVio.AlphaPanelUserControl();
			this.statusStrip1.SuspendLayout();
			this.contextMenuStrip1.SuspendLayout();
			this.SuspendLayout();
			// 
			// statusStrip1
			// 
			this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.toolStripStatusLabel1,
			this.toolStripProgressBar1});
			this.statusStrip1.Location = new System.Drawing.Point(0, 532);
			this.statusStrip1.Name = "statusStrip1";
			this.statusStrip1.Size = new System.Drawing.Size(915, 22);
			this.statusStrip1.TabIndex = 3;
			this.statusStrip1.Text = "statusStrip1";
			// 
			// toolStripStatusLabel1
			// 
			this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
			this.toolStripStatusLabel1.Size = new System.Drawing.Size(798, 17);
			this.toolStripStatusLabel1.Spring = true;
			this.toolStripStatusLabel1.Text = "Ready";
			this.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// toolStripProgressBar1
			// 
			this.toolStripProgressBar1.Name = "toolStripProgressBar1";
			this.toolStripProgressBar1.Size = new System.Drawing.Size(100, 16);
			// 
			// listView
			// 
			this.listView.AllowColumnReorder = true;
			this.listView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
			this.idColumnHeader,
			this.nameColumnHeader,
			this.tax1NameColumnHeader,
			this.tax1RateColumnHeader,
			this.tax2NameColumnHeader,
			this.tax2RateColumnHeader,
			this.tax2OnTax1ColumnHeader});
			this.listView.ContextMenuStrip = this.contextMenuStrip1;
			this.listView.Dock = System.Windows.Forms.DockStyle.Fill;
			this.listView.FullRowSelect = true;
			this.listView.Location = new System.Drawing.Point(0, 0);
			this.listView.Name = "listView";
			this.listView.Size = new System.Drawing.Size(882, 532);
			this.listView.TabIndex = 2;
			this.listView.UseCompatibleStateImageBehavior = false;
			this.listView.View = System.Windows.Forms.View.Details;
			this.listView.VirtualMode = true;
			this.listView.ColumnClick += new System.Windows.Forms.ColumnClickEventHandler(this.listView_ColumnClick);
			this.listView.RetrieveVirtualItem += new System.Windows.Forms.RetrieveVirtualItemEventHandler(this.listView_RetrieveVirtualItem);
			this.listView.DoubleClick += new System.EventHandler(this.listView_DoubleClick);
			// 
			// idColumnHeader
			// 
			this.idColumnHeader.Text = "#";
			// 
			// nameColumnHeader
			// 
			this.nameColumnHeader.Text = "Name";
			this.nameColumnHeader.Width = 120;
			// 
			// tax1NameColumnHeader
			// 
			this.tax1NameColumnHeader.Text = "Tax 1";
			this.tax1NameColumnHeader.Width = 100;
			// 
			// tax1RateColumnHeader
			// 
			this.tax1RateColumnHeader.Text = "Tax 1 Rate";
			this.tax1RateColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.tax1RateColumnHeader.Width = 65;
			// 
			// tax2NameColumnHeader
			// 
			this.tax2NameColumnHeader.Text = "Tax 2";
			this.tax2NameColumnHeader.Width = 100;
			// 
			// tax2RateColumnHeader
			// 
			this.tax2RateColumnHeader.Text = "Tax 2 Rate";
			this.tax2RateColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
			this.tax2RateColumnHeader.Width = 65;
			// 
			// tax2OnTax1ColumnHeader
			// 
			this.tax2OnTax1ColumnHeader.Text = "Tax 2 on Tax 1";
			this.tax2OnTax1ColumnHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.tax2OnTax1ColumnHeader.Width = 100;
			// 
			// contextMenuStrip1
			// 
			this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
			this.editToolStripMenuItem,
			this.toolStripSeparator1,
			this.deleteToolStripMenuItem,
			this.toolStripSeparator2,
			this.refreshToolStripMenuItem});
			this.contextMenuStrip1.Name = "contextMenuStrip1";
			this.contextMenuStrip1.Size = new System.Drawing.Size(153, 104);
			// 
			// editToolStripMenuItem
			// 
			this.editToolStripMenuItem.Name = "editToolStripMenuItem";
			this.editToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.editToolStripMenuItem.Text = "Open";
			this.editToolStripMenuItem.Click += new System.EventHandler(this.editToolStripMenuItem_Click);
			// 
			// toolStripSeparator1
			// 
			this.toolStripSeparator1.Name = "toolStripSeparator1";
			this.toolStripSeparator1.Size = new System.Drawing.Size(149, 6);
			// 
			// deleteToolStripMenuItem
			// 
			this.deleteToolStripMenuItem.Image = global::MelriVio.Properties.Resources.DeleteHS;
			this.deleteToolStripMenuItem.Name = "deleteToolStripMenuItem";
			this.deleteToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.deleteToolStripMenuItem.Text = "Delete";
			this.deleteToolStripMenuItem.Click += new System.EventHandler(this.deleteToolStripMenuItem_Click);
			// 
			// toolStripSeparator2
			// 
			this.toolStripSeparator2.Name = "toolStripSeparator2";
			this.toolStripSeparator2.Size = new System.Drawing.Size(149, 6);
			// 
			// refreshToolStripMenuItem
			// 
			this.refreshToolStripMenuItem.Image = global::MelriVio.Properties.Resources._112_RefreshArrow_Blue_16x16_72;
			this.refreshToolStripMenuItem.Name = "refreshToolStripMenuItem";
			this.refreshToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
			this.refreshToolStripMenuItem.Text = "Refresh";
			this.refreshToolStripMenuItem.Click += new System.EventHandler(this.refreshToolStripMenuItem_Click);
			// 
			// alphaPanelUserControl1
			// 
			this.alphaPanelUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(241)))), ((int)(((byte)(243)))), ((int)(((byte)(245)))));
			this.alphaPanelUserControl1.Dock = System.Windows.Forms.DockStyle.Right;
			this.alphaPanelUserControl1.Location = new System.Drawing.Point(882, 0);
			this.alphaPanelUserControl1.Name = "alphaPanelUserControl1";
			this.alphaPanelUserControl1.Size = new System.Drawing.Size(33, 532);
			this.alphaPanelUserControl1.TabIndex = 4;
			this.alphaPanelUserControl1.LetterClick += new System.EventHandler<MelriVio.LetterClickEventArgs>(this.alphaPanelUserControl1_LetterClick);
			// 
			// TaxProfileListUserControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.listView);
			this.Controls.Add(this.alphaPanelUserControl1);
			this.Controls.Add(this.statusStrip1);
			this.DoubleBuffered = true;
			this.Name = "TaxProfileListUserControl";
			this.Size = new System.Drawing.Size(915, 554);
			this.Load += new System.EventHandler(this.TaxProfileListUserControl_Load);
			this.statusStrip1.ResumeLayout(false);
			this.statusStrip1.PerformLayout();
			this.contextMenuStrip1.ResumeLayout(false);
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		private System.Windows.Forms.StatusStrip statusStrip1;
		private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
		private System.Windows.Forms.ToolStripProgressBar toolStripProgressBar1;
		private System.Windows.Forms.ListView listView;
		private System.Windows.Forms.ColumnHeader idColumnHeader;
		private System.Windows.Forms.ColumnHeader nameColumnHeader;
		private AlphaPanelUserControl alphaPanelUserControl1;
		private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
		private System.Windows.Forms.ToolStripMenuItem editToolStripMenuItem;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
		private System.Windows.Forms.ToolStripMenuItem deleteToolStripMenuItem;
		private System.Windows.Forms.ColumnHeader tax1NameColumnHeader;
		private System.Windows.Forms.ColumnHeader tax1RateColumnHeader;
		private System.Windows.Forms.ColumnHeader tax2NameColumnHeader;
		private System.Windows.Forms.ColumnHeader tax2RateColumnHeader;
		private System.Windows.Forms.ColumnHeader tax2OnTax1ColumnHeader;
		private System.Windows.Forms.ToolStripSeparator toolStripSeparator2;
		private System.Windows.Forms.ToolStripMenuItem refreshToolStripMenuItem;
	}
}
