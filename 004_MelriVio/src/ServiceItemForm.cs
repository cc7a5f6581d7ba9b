using System;
using System.Windows.Forms;

namespace MelriVio
{
    public class ServiceItemForm : DataItemForm
    {
        private System.ComponentModel.IContainer components;
        private ServiceItemUserControl dataItemUserControl;

        public ServiceItemForm()
        {
            InitializeComponent();
            DataItemControl = dataItemUserControl;
            this.Icon = Properties.Resources.wrench_16x16.ToIcon(16, true);
        }

        /// <summary>
        /// Set before Add to link the new item to this customer.
        /// </summary>
        public int? CustomerId
        {
            get { return dataItemUserControl.CustomerId; }
            set { dataItemUserControl.CustomerId = value; }
        }

        private void ServiceItemForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            // The window title follows the edition's name for a service item.
            DataItemName = EditionWrapper.GetValue(ValueKind.ServiceItem);
            dataItemUserControl.CloseRequested += (s, args) => Close();
            dataItemUserControl.DataChanged += (s, args) => updateRibbon();
            // The service item Reports group goes on the entity tab.
            ribbonBar.ServiceItemTab = ribbonBar.EntityTab;
            ribbonBar.ServiceHistoryReportButtonClick += ribbonBar_ServiceHistoryReportButtonClick;
            updateRibbon();
        }

        private void ribbonBar_ServiceHistoryReportButtonClick(object sender, EventArgs e)
        {
            try
            {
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

        private void updateRibbon()
        {
            // Delete needs a saved item and a role that may delete; saving needs edit rights.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.ServiceItemsCanDelete;
            ribbonBar.SaveQuickAccessButton.Enabled = Core.AuthenticatedUser.Role.ServiceItemsCanEdit;
            ribbonBar.SaveAndCloseEntityButton.Enabled = Core.AuthenticatedUser.Role.ServiceItemsCanEdit;
            ribbonBar.ServiceHistoryReportButton.Visible = dataItemUserControl.Id > 0 && Core.AuthenticatedUser.Role.ServiceItemsShowHistoryReport;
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
            this.dataItemUserControl = new ServiceItemUserControl();
            this.SuspendLayout();
            // 
            // dataItemUserControl
            // 
            this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dataItemUserControl.Location = new System.Drawing.Point(0, 145);
            this.dataItemUserControl.Name = "dataItemUserControl";
            this.dataItemUserControl.Padding = new System.Windows.Forms.Padding(10);
            this.dataItemUserControl.Size = new System.Drawing.Size(800, 420);
            this.dataItemUserControl.TabIndex = 2;
            // 
            // ServiceItemForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(800, 565);
            this.Controls.Add(this.dataItemUserControl);
            this.DataItemName = "Service Item";
            this.Name = "ServiceItemForm";
            this.Text = "ServiceItemForm";
            this.Load += new System.EventHandler(this.ServiceItemForm_Load);
            this.Controls.SetChildIndex(this.dataItemUserControl, 0);
            this.ResumeLayout(false);
        }
    }
}
