namespace MelriVio
{
    partial class MainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
            this.CommandBar = new AxXtremeCommandBars.AxCommandBars();
            this.containerPanel = new System.Windows.Forms.Panel();
            this.managementPanel = new System.Windows.Forms.Panel();
            this.managementDashboardUserControl1 = new MelriVio.User_Controls.Management.ManagementDashboardUserControl();
            this.appointmentsPanel = new System.Windows.Forms.Panel();
            this.appointmentsUserControl1 = new MelriVio.AppointmentsUserControl();
            this.customerPanel = new System.Windows.Forms.Panel();
            this.customerListUserControl1 = new MelriVio.CustomerListUserControl();
            this.homePanel = new System.Windows.Forms.Panel();
            this.homeUserControl1 = new MelriVio.HomeUserControl();
            this.techniciansPanel = new System.Windows.Forms.Panel();
            this.technicianListUserControl1 = new MelriVio.TechnicianListUserControl();
            this.otherPanel = new System.Windows.Forms.Panel();
            this.otherItemListUserControl1 = new MelriVio.OtherItemListUserControl();
            this.servicePanel = new System.Windows.Forms.Panel();
            this.serviceItemListUserControl1 = new MelriVio.ServiceItemListUserControl();
            this.stockPanel = new System.Windows.Forms.Panel();
            this.stockItemListUserControl1 = new MelriVio.StockItemListUserControl();
            this.supplierPanel = new System.Windows.Forms.Panel();
            this.supplierListUserControl1 = new MelriVio.SupplierListUserControl();
            this.orderPanel = new System.Windows.Forms.Panel();
            this.orderListUserControl1 = new MelriVio.OrderListUserControl();
            ((System.ComponentModel.ISupportInitialize)(this.CommandBar)).BeginInit();
            this.containerPanel.SuspendLayout();
            this.managementPanel.SuspendLayout();
            this.appointmentsPanel.SuspendLayout();
            this.customerPanel.SuspendLayout();
            this.homePanel.SuspendLayout();
            this.techniciansPanel.SuspendLayout();
            this.otherPanel.SuspendLayout();
            this.servicePanel.SuspendLayout();
            this.stockPanel.SuspendLayout();
            this.supplierPanel.SuspendLayout();
            this.orderPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // CommandBar
            // 
            this.CommandBar.Enabled = true;
            this.CommandBar.Location = new System.Drawing.Point(14, 16);
            this.CommandBar.Name = "CommandBar";
            this.CommandBar.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("CommandBar.OcxState")));
            this.CommandBar.Size = new System.Drawing.Size(24, 24);
            this.CommandBar.TabIndex = 11;
            // 
            // containerPanel
            // 
            this.containerPanel.Controls.Add(this.managementPanel);
            this.containerPanel.Controls.Add(this.appointmentsPanel);
            this.containerPanel.Controls.Add(this.customerPanel);
            this.containerPanel.Controls.Add(this.homePanel);
            this.containerPanel.Controls.Add(this.techniciansPanel);
            this.containerPanel.Controls.Add(this.otherPanel);
            this.containerPanel.Controls.Add(this.servicePanel);
            this.containerPanel.Controls.Add(this.stockPanel);
            this.containerPanel.Controls.Add(this.supplierPanel);
            this.containerPanel.Controls.Add(this.orderPanel);
            this.containerPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.containerPanel.Location = new System.Drawing.Point(0, 145);
            this.containerPanel.Name = "containerPanel";
            this.containerPanel.Size = new System.Drawing.Size(769, 441);
            this.containerPanel.TabIndex = 13;
            // 
            // managementPanel
            // 
            this.managementPanel.BackColor = System.Drawing.SystemColors.Window;
            this.managementPanel.Controls.Add(this.managementDashboardUserControl1);
            this.managementPanel.Location = new System.Drawing.Point(98, 20);
            this.managementPanel.Name = "managementPanel";
            this.managementPanel.Padding = new System.Windows.Forms.Padding(10);
            this.managementPanel.Size = new System.Drawing.Size(642, 396);
            this.managementPanel.TabIndex = 2;
            // 
            // managementDashboardUserControl1
            // 
            this.managementDashboardUserControl1.BackColor = System.Drawing.Color.White;
            this.managementDashboardUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.managementDashboardUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.managementDashboardUserControl1.Location = new System.Drawing.Point(10, 10);
            this.managementDashboardUserControl1.Name = "managementDashboardUserControl1";
            this.managementDashboardUserControl1.Size = new System.Drawing.Size(622, 376);
            this.managementDashboardUserControl1.TabIndex = 0;
            // 
            // appointmentsPanel
            // 
            this.appointmentsPanel.BackColor = System.Drawing.SystemColors.Window;
            this.appointmentsPanel.Controls.Add(this.appointmentsUserControl1);
            this.appointmentsPanel.Location = new System.Drawing.Point(195, 130);
            this.appointmentsPanel.Name = "appointmentsPanel";
            this.appointmentsPanel.Size = new System.Drawing.Size(378, 180);
            this.appointmentsPanel.TabIndex = 4;
            // 
            // appointmentsUserControl1
            // 
            this.appointmentsUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.appointmentsUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.appointmentsUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.appointmentsUserControl1.FindString = null;
            this.appointmentsUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.appointmentsUserControl1.Location = new System.Drawing.Point(0, 0);
            this.appointmentsUserControl1.Name = "appointmentsUserControl1";
            this.appointmentsUserControl1.Size = new System.Drawing.Size(378, 180);
            this.appointmentsUserControl1.TabIndex = 1;
            // 
            // customerPanel
            // 
            this.customerPanel.Controls.Add(this.customerListUserControl1);
            this.customerPanel.Location = new System.Drawing.Point(20, 95);
            this.customerPanel.Name = "customerPanel";
            this.customerPanel.Size = new System.Drawing.Size(380, 194);
            this.customerPanel.TabIndex = 1;
            // 
            // customerListUserControl1
            // 
            this.customerListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.customerListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.customerListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.customerListUserControl1.FindString = null;
            this.customerListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.customerListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.customerListUserControl1.Name = "customerListUserControl1";
            this.customerListUserControl1.Size = new System.Drawing.Size(380, 194);
            this.customerListUserControl1.TabIndex = 0;
            this.customerListUserControl1.NewEstimateRequested += new System.EventHandler(this.customerListUserControl1_NewEstimateRequested);
            this.customerListUserControl1.NewOrderRequested += new System.EventHandler(this.customerListUserControl1_NewOrderRequested);
            this.customerListUserControl1.NewServiceItemRequested += new System.EventHandler(this.customerListUserControl1_NewServiceItemRequested);
            // 
            // homePanel
            // 
            this.homePanel.BackColor = System.Drawing.SystemColors.Window;
            this.homePanel.Controls.Add(this.homeUserControl1);
            this.homePanel.Location = new System.Drawing.Point(14, 158);
            this.homePanel.Name = "homePanel";
            this.homePanel.Size = new System.Drawing.Size(452, 285);
            this.homePanel.TabIndex = 3;
            // 
            // homeUserControl1
            // 
            this.homeUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(229)))), ((int)(((byte)(233)))), ((int)(((byte)(237)))));
            this.homeUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.homeUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.homeUserControl1.Location = new System.Drawing.Point(0, 0);
            this.homeUserControl1.Name = "homeUserControl1";
            this.homeUserControl1.Padding = new System.Windows.Forms.Padding(5);
            this.homeUserControl1.Size = new System.Drawing.Size(452, 285);
            this.homeUserControl1.TabIndex = 0;
            this.homeUserControl1.DateSelected += new System.EventHandler<System.Windows.Forms.DateRangeEventArgs>(this.homeUserControl1_DateSelected);
            this.homeUserControl1.RequestAttachToCalendar += new System.EventHandler(this.homeUserControl1_RequestAttachToCalendar);
            // 
            // techniciansPanel
            // 
            this.techniciansPanel.Controls.Add(this.technicianListUserControl1);
            this.techniciansPanel.Location = new System.Drawing.Point(416, 20);
            this.techniciansPanel.Name = "techniciansPanel";
            this.techniciansPanel.Size = new System.Drawing.Size(60, 57);
            this.techniciansPanel.TabIndex = 1;
            // 
            // technicianListUserControl1
            // 
            this.technicianListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.technicianListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.technicianListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.technicianListUserControl1.FindString = null;
            this.technicianListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.technicianListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.technicianListUserControl1.Name = "technicianListUserControl1";
            this.technicianListUserControl1.Size = new System.Drawing.Size(60, 57);
            this.technicianListUserControl1.TabIndex = 0;
            // 
            // otherPanel
            // 
            this.otherPanel.Controls.Add(this.otherItemListUserControl1);
            this.otherPanel.Location = new System.Drawing.Point(350, 20);
            this.otherPanel.Name = "otherPanel";
            this.otherPanel.Size = new System.Drawing.Size(60, 57);
            this.otherPanel.TabIndex = 1;
            // 
            // otherItemListUserControl1
            // 
            this.otherItemListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.otherItemListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.otherItemListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.otherItemListUserControl1.FindString = null;
            this.otherItemListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.otherItemListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.otherItemListUserControl1.Name = "otherItemListUserControl1";
            this.otherItemListUserControl1.Size = new System.Drawing.Size(60, 57);
            this.otherItemListUserControl1.TabIndex = 0;
            // 
            // servicePanel
            // 
            this.servicePanel.Controls.Add(this.serviceItemListUserControl1);
            this.servicePanel.Location = new System.Drawing.Point(284, 20);
            this.servicePanel.Name = "servicePanel";
            this.servicePanel.Size = new System.Drawing.Size(60, 57);
            this.servicePanel.TabIndex = 1;
            // 
            // serviceItemListUserControl1
            // 
            this.serviceItemListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.serviceItemListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.serviceItemListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.serviceItemListUserControl1.FindString = null;
            this.serviceItemListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.serviceItemListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.serviceItemListUserControl1.Name = "serviceItemListUserControl1";
            this.serviceItemListUserControl1.Size = new System.Drawing.Size(60, 57);
            this.serviceItemListUserControl1.TabIndex = 0;
            this.serviceItemListUserControl1.NewEstimateRequested += new System.EventHandler(this.serviceItemListUserControl1_NewEstimateRequested);
            this.serviceItemListUserControl1.NewOrderRequested += new System.EventHandler(this.serviceItemListUserControl1_NewOrderRequested);
            // 
            // stockPanel
            // 
            this.stockPanel.Controls.Add(this.stockItemListUserControl1);
            this.stockPanel.Location = new System.Drawing.Point(218, 20);
            this.stockPanel.Name = "stockPanel";
            this.stockPanel.Size = new System.Drawing.Size(60, 57);
            this.stockPanel.TabIndex = 1;
            // 
            // stockItemListUserControl1
            // 
            this.stockItemListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.stockItemListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.stockItemListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.stockItemListUserControl1.FindString = null;
            this.stockItemListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.stockItemListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.stockItemListUserControl1.Name = "stockItemListUserControl1";
            this.stockItemListUserControl1.Size = new System.Drawing.Size(60, 57);
            this.stockItemListUserControl1.TabIndex = 0;
            // 
            // supplierPanel
            // 
            this.supplierPanel.Controls.Add(this.supplierListUserControl1);
            this.supplierPanel.Location = new System.Drawing.Point(152, 20);
            this.supplierPanel.Name = "supplierPanel";
            this.supplierPanel.Size = new System.Drawing.Size(60, 57);
            this.supplierPanel.TabIndex = 1;
            // 
            // supplierListUserControl1
            // 
            this.supplierListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.supplierListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.supplierListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.supplierListUserControl1.FindString = null;
            this.supplierListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.supplierListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.supplierListUserControl1.Name = "supplierListUserControl1";
            this.supplierListUserControl1.Size = new System.Drawing.Size(60, 57);
            this.supplierListUserControl1.TabIndex = 1;
            // 
            // orderPanel
            // 
            this.orderPanel.BackColor = System.Drawing.SystemColors.Window;
            this.orderPanel.Controls.Add(this.orderListUserControl1);
            this.orderPanel.Location = new System.Drawing.Point(20, 20);
            this.orderPanel.Name = "orderPanel";
            this.orderPanel.Size = new System.Drawing.Size(60, 57);
            this.orderPanel.TabIndex = 0;
            // 
            // orderListUserControl1
            // 
            this.orderListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.orderListUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.orderListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderListUserControl1.DocumentTypeFilter = MelriVio.ViewDcoumentType.All;
            this.orderListUserControl1.FindString = null;
            this.orderListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.orderListUserControl1.ListViewBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.orderListUserControl1.Location = new System.Drawing.Point(0, 0);
            this.orderListUserControl1.Name = "orderListUserControl1";
            this.orderListUserControl1.ShowAlphaBar = true;
            this.orderListUserControl1.ShowStatusStrip = true;
            this.orderListUserControl1.Size = new System.Drawing.Size(60, 57);
            this.orderListUserControl1.StatusFilter = MelriVio.ViewOrderStatus.All;
            this.orderListUserControl1.TabIndex = 0;
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(769, 586);
            this.Controls.Add(this.containerPanel);
            this.Controls.Add(this.CommandBar);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "MainForm";
            this.Padding = new System.Windows.Forms.Padding(0, 145, 0, 0);
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Form1";
            this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.MainForm_FormClosing);
            this.Load += new System.EventHandler(this.MainForm_Load);
            ((System.ComponentModel.ISupportInitialize)(this.CommandBar)).EndInit();
            this.containerPanel.ResumeLayout(false);
            this.managementPanel.ResumeLayout(false);
            this.appointmentsPanel.ResumeLayout(false);
            this.customerPanel.ResumeLayout(false);
            this.homePanel.ResumeLayout(false);
            this.techniciansPanel.ResumeLayout(false);
            this.otherPanel.ResumeLayout(false);
            this.servicePanel.ResumeLayout(false);
            this.stockPanel.ResumeLayout(false);
            this.supplierPanel.ResumeLayout(false);
            this.orderPanel.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private AxXtremeCommandBars.AxCommandBars CommandBar;
        private System.Windows.Forms.Panel containerPanel;
        private System.Windows.Forms.Panel orderPanel;
        private System.Windows.Forms.Panel techniciansPanel;
        private System.Windows.Forms.Panel otherPanel;
        private System.Windows.Forms.Panel servicePanel;
        private System.Windows.Forms.Panel stockPanel;
        private System.Windows.Forms.Panel supplierPanel;
        private System.Windows.Forms.Panel customerPanel;
        private CustomerListUserControl customerListUserControl1;
        private SupplierListUserControl supplierListUserControl1;
        private ServiceItemListUserControl serviceItemListUserControl1;
        private TechnicianListUserControl technicianListUserControl1;
        private StockItemListUserControl stockItemListUserControl1;
        private OtherItemListUserControl otherItemListUserControl1;
        private AppointmentsUserControl appointmentsUserControl1;
        private OrderListUserControl orderListUserControl1;
        private System.Windows.Forms.Panel homePanel;
        private HomeUserControl homeUserControl1;
        private System.Windows.Forms.Panel appointmentsPanel;
        private System.Windows.Forms.Panel managementPanel;
        private MelriVio.User_Controls.Management.ManagementDashboardUserControl managementDashboardUserControl1;
    }
}
