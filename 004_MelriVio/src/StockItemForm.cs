using System;
using System.Windows.Forms;

namespace MelriVio
{
    public class StockItemForm : DataItemForm
    {
        private System.ComponentModel.IContainer components;
        private StockItemUserControl dataItemUserControl;

        public StockItemForm()
        {
            InitializeComponent();
            DataItemControl = dataItemUserControl;
            this.Icon = Properties.Resources.box_16x16.ToIcon(16, true);
        }

        /// <summary>
        /// Set before Add to link the new item to this supplier.
        /// </summary>
        public int PrimarySupplierId
        {
            get { return dataItemUserControl.PrimarySupplierId ?? 0; }
            set { dataItemUserControl.PrimarySupplierId = value; }
        }

        private void StockItemForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            dataItemUserControl.CloseRequested += (s, args) => Close();
            dataItemUserControl.DataChanged += (s, args) => updateRibbon();
            // The stock Reports group goes on the entity tab, with the item's own sales history.
            ribbonBar.StockItemsTab = ribbonBar.EntityTab;
            ribbonBar.StockSalesHistoryReportButtonClick += ribbonBar_StockSalesHistoryReportButtonClick;
            updateRibbon();
        }

        private void ribbonBar_StockSalesHistoryReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                var report = new MelriVio.Reporting.CoreReports.Stock.SalesHistoryItem
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter,
                    StockId = dataItemUserControl.Id,
                    StockName = dataItemUserControl.StockItem.Name
                };
                new MelriVio.Reporting.ReportForm().ShowReport(report);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void updateRibbon()
        {
            // Delete needs a saved item and a role that may delete; saving needs edit rights.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.StockCanDelete;
            ribbonBar.SaveQuickAccessButton.Enabled = Core.AuthenticatedUser.Role.StockCanEdit;
            ribbonBar.SaveAndCloseEntityButton.Enabled = Core.AuthenticatedUser.Role.StockCanEdit;
            ribbonBar.StockSalesHistoryReportButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.StockShowSalesHistoryReport;
        }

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
            this.dataItemUserControl = new StockItemUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(927, 580);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // StockItemForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(927, 725);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Stock Item";
            this.Name = "StockItemForm";
            this.Text = "StockItemForm";
            this.Load += new System.EventHandler(this.StockItemForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
