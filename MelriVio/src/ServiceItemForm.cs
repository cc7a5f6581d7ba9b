/*
 * Shows one service item in a DataItemForm window by hosting a ServiceItemUserControl, and passes
 * the CustomerId for a new item through to that control. The base form calls SetUpRibbon and
 * UpdateRibbon. Between them they apply the role's edit and delete rights and wire a service
 * history report button. The report handler reads the hosted control's Id, and UpdateRibbon uses
 * that same Id to keep the button hidden until the item has an Id above 0.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    public class ServiceItemForm : DataItemForm
    {
        private ServiceItemUserControl dataItemUserControl;

        public ServiceItemForm()
        {
            HostControl(dataItemUserControl = new ServiceItemUserControl(), "Service Item", 800, 420);
            this.Icon = Properties.Resources.wrench_16x16.ToIcon(16, true);
        }

        /// <summary>
        /// Set before Add to link the new item to this customer.
        /// </summary>
        public int? CustomerId
        {
            get { return dataItemUserControl.CustomerId; }
            // Only stored on the control, which reads it when it initialises a new item; setting
            // it after the item exists has no effect on that item.
            set { dataItemUserControl.CustomerId = value; }
        }

        protected override void SetUpRibbon()
        {
            // The window title follows the edition's name for a service item.
            DataItemName = EditionWrapper.GetValue(ValueKind.ServiceItem);
            // The service item Reports group goes on the entity tab.
            ribbonBar.ServiceItemTab = ribbonBar.EntityTab;
            ribbonBar.ServiceHistoryReportButtonClick += ribbonBar_ServiceHistoryReportButtonClick;
        }

        private void ribbonBar_ServiceHistoryReportButtonClick(object sender, EventArgs e)
        {
            try
            {
                // The finally block restores the default cursor even when building or showing the
                // report throws.
                Cursor = Cursors.WaitCursor;
                var report = new MelriVio.Reporting.CoreReports.ServiceItem.ServiceItemHistory
                {
                    ConnectionString = Properties.Settings.Default.ConnectionString,
                    SiteId = Program.CurrentSite.Id,
                    SendToPrinter = Program.CurrentSite.Setting.SendToPrinter,
                    ServiceItemId = dataItemUserControl.Id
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
            ShowRoleRights(Core.AuthenticatedUser.Role.ServiceItemsCanEdit, Core.AuthenticatedUser.Role.ServiceItemsCanDelete);
            // A new item has Id 0 and so no history, which is why the button needs both a saved
            // item and the role's history-report right.
            ribbonBar.ServiceHistoryReportButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.ServiceItemsShowHistoryReport;
        }
    }
}
