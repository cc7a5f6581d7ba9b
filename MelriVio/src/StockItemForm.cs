/*
 * Shows one stock item in a DataItemForm window by hosting a StockItemUserControl. It passes
 * PrimarySupplierId through to the control for a new item. The ribbon applies the role's stock
 * edit and delete rights and adds a sales history report for the item. The report uses the
 * control's Id and StockItem.Name, and UpdateRibbon shows its button only once Id is above 0.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    public class StockItemForm : DataItemForm
    {
        private StockItemUserControl dataItemUserControl;

        public StockItemForm()
        {
            HostControl(dataItemUserControl = new StockItemUserControl(), "Stock Item", 927, 580);
            this.Icon = Properties.Resources.box_16x16.ToIcon(16, true);
        }

        /// <summary>
        /// Set before Add to link the new item to this supplier.
        /// </summary>
        public int PrimarySupplierId
        {
            // A null supplier on the control reads as 0. A set always stores a value, so setting 0
            // leaves 0 rather than null.
            get { return dataItemUserControl.PrimarySupplierId ?? 0; }
            set { dataItemUserControl.PrimarySupplierId = value; }
        }

        protected override void SetUpRibbon()
        {
            // The stock Reports group goes on the entity tab, with the item's own sales history.
            ribbonBar.StockItemsTab = ribbonBar.EntityTab;
            ribbonBar.StockSalesHistoryReportButtonClick += ribbonBar_StockSalesHistoryReportButtonClick;
        }

        private void ribbonBar_StockSalesHistoryReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                // The finally block restores the default cursor even when building or showing the
                // report throws.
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

        protected override void UpdateRibbon()
        {
            ShowRoleRights(Core.AuthenticatedUser.Role.StockCanEdit, Core.AuthenticatedUser.Role.StockCanDelete);
            // Hidden for an unsaved item (Id 0) and for roles without the sales history right.
            ribbonBar.StockSalesHistoryReportButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.StockShowSalesHistoryReport;
        }
    }
}
