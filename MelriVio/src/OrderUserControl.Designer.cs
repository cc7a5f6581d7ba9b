namespace MelriVio
{
    partial class OrderUserControl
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
            System.Windows.Forms.Label totalStockLabel;
            System.Windows.Forms.Label subTotalLabel;
            System.Windows.Forms.Label totalServiceLabel;
            System.Windows.Forms.Label totalOtherLabel;
            System.Windows.Forms.Label totalOrderLabel;
            System.Windows.Forms.Label totalDiscountLabel;
            System.Windows.Forms.Label notesLabel;
            System.Windows.Forms.Label melriVioLabel;
            System.Windows.Forms.Label purchaseOrderNumberLabel;
            System.Windows.Forms.Label statusDescriptionLabel;
            System.Windows.Forms.Label orderDateLabel;
            System.Windows.Forms.Label orderNumberLabel;
            System.Windows.Forms.Label totalShopSuppliesLabel;
            System.Windows.Forms.Label arLabel;
            System.Windows.Forms.Label resourceScheduleIdLabel;
            System.Windows.Forms.Label technicianIdLabel;
            System.Windows.Forms.Label label1;
            System.Windows.Forms.Label label3;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(OrderUserControl));
            this.orderHeaderBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.orderTabControl = new System.Windows.Forms.TabControl();
            this.voidTabPage = new System.Windows.Forms.TabPage();
            this.voidNotesTextBox = new System.Windows.Forms.TextBox();
            this.symptomsTabPage = new System.Windows.Forms.TabPage();
            this.orderDetailNeedAttentionUserControl1 = new MelriVio.OrderDetailNeedAttentionUserControl();
            this.serviceTabPage = new System.Windows.Forms.TabPage();
            this.orderDetailServiceLabourUserControl1 = new MelriVio.OrderDetailServiceLabourUserControl();
            this.stockTabPage = new System.Windows.Forms.TabPage();
            this.orderDetailStockItemUserControl1 = new MelriVio.OrderDetailStockItemUserControl();
            this.otherItemsTabPage = new System.Windows.Forms.TabPage();
            this.orderDetailOtherItemUserControl1 = new MelriVio.OrderDetailOtherItemUserControl();
            this.paymentsTabPage = new System.Windows.Forms.TabPage();
            this.checkoutHistoryUserControl1 = new MelriVio.CheckoutHistoryUserControl();
            this.allocationTabPage = new System.Windows.Forms.TabPage();
            this.allocationPanel = new System.Windows.Forms.Panel();
            this.resourceScheduleIdComboBox = new System.Windows.Forms.ComboBox();
            this.resourceScheduleBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.technicianIdComboBox = new System.Windows.Forms.ComboBox();
            this.technicianBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.attachmentsTabPage = new System.Windows.Forms.TabPage();
            this.attachmentListUserControl1 = new MelriVio.AttachmentListUserControl();
            this.documentHistoryTabPage = new System.Windows.Forms.TabPage();
            this.documentHistoryUserControl1 = new MelriVio.DocumentHistoryUserControl();
            this.panel8 = new System.Windows.Forms.Panel();
            this.panel10 = new System.Windows.Forms.Panel();
            this.listView1 = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.openOrderToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.markResolvedToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.menuStrip1 = new System.Windows.Forms.MenuStrip();
            this.hiddenToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.voidToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.symptomsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.serviceToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.stockToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.otherToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.paymentsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.resourcesToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.attachmentsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.historyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tax2Label = new System.Windows.Forms.Label();
            this.tax2TextBox = new System.Windows.Forms.TextBox();
            this.tax1Label = new System.Windows.Forms.Label();
            this.tax1TextBox = new System.Windows.Forms.TextBox();
            this.totalStockTextBox = new System.Windows.Forms.TextBox();
            this.subTotalTextBox = new System.Windows.Forms.TextBox();
            this.totalServiceTextBox = new System.Windows.Forms.TextBox();
            this.totalOtherTextBox = new System.Windows.Forms.TextBox();
            this.totalOrderTextBox = new System.Windows.Forms.TextBox();
            this.totalDiscountTextBox = new System.Windows.Forms.TextBox();
            this.panel2 = new System.Windows.Forms.Panel();
            this.panel5 = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.notesTextBox = new System.Windows.Forms.TextBox();
            this.panel7 = new System.Windows.Forms.Panel();
            this.printNotesCheckBox = new System.Windows.Forms.CheckBox();
            this.dottedLine3 = new MelriVio.DottedLine();
            this.panel6 = new System.Windows.Forms.Panel();
            this.melriVioTextBox = new System.Windows.Forms.TextBox();
            this.purchaseOrderNumberTextBox = new System.Windows.Forms.TextBox();
            this.panel3 = new System.Windows.Forms.Panel();
            this.arPanel = new System.Windows.Forms.Panel();
            this.arTextBox = new System.Windows.Forms.TextBox();
            this.balancePanel = new System.Windows.Forms.Panel();
            this.textBox2 = new System.Windows.Forms.TextBox();
            this.textBox1 = new System.Windows.Forms.TextBox();
            this.orderHeaderPanel = new System.Windows.Forms.Panel();
            this.documentDateDateTimePicker = new System.Windows.Forms.DateTimePicker();
            this.statusDescriptionTextBox = new System.Windows.Forms.TextBox();
            this.orderNumberTextBox = new System.Windows.Forms.TextBox();
            this.panel9 = new System.Windows.Forms.Panel();
            this.label2 = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.serviceItemLinkUserControl1 = new MelriVio.ServiceItemLinkUserControl();
            this.dottedLine1 = new MelriVio.DottedLine();
            this.customerLinkUserControl1 = new MelriVio.CustomerLinkUserControl();
            this.panel12 = new System.Windows.Forms.Panel();
            this.panel15 = new System.Windows.Forms.Panel();
            this.totalsPanel = new System.Windows.Forms.Panel();
            this.overrideShopSuppliesCheckBox = new System.Windows.Forms.CheckBox();
            this.totalShopSuppliesTextBox = new System.Windows.Forms.TextBox();
            this.panel13 = new System.Windows.Forms.Panel();
            this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
            totalStockLabel = new System.Windows.Forms.Label();
            subTotalLabel = new System.Windows.Forms.Label();
            totalServiceLabel = new System.Windows.Forms.Label();
            totalOtherLabel = new System.Windows.Forms.Label();
            totalOrderLabel = new System.Windows.Forms.Label();
            totalDiscountLabel = new System.Windows.Forms.Label();
            notesLabel = new System.Windows.Forms.Label();
            melriVioLabel = new System.Windows.Forms.Label();
            purchaseOrderNumberLabel = new System.Windows.Forms.Label();
            statusDescriptionLabel = new System.Windows.Forms.Label();
            orderDateLabel = new System.Windows.Forms.Label();
            orderNumberLabel = new System.Windows.Forms.Label();
            totalShopSuppliesLabel = new System.Windows.Forms.Label();
            arLabel = new System.Windows.Forms.Label();
            resourceScheduleIdLabel = new System.Windows.Forms.Label();
            technicianIdLabel = new System.Windows.Forms.Label();
            label1 = new System.Windows.Forms.Label();
            label3 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.orderHeaderBindingSource)).BeginInit();
            this.orderTabControl.SuspendLayout();
            this.voidTabPage.SuspendLayout();
            this.symptomsTabPage.SuspendLayout();
            this.serviceTabPage.SuspendLayout();
            this.stockTabPage.SuspendLayout();
            this.otherItemsTabPage.SuspendLayout();
            this.paymentsTabPage.SuspendLayout();
            this.allocationTabPage.SuspendLayout();
            this.allocationPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.resourceScheduleBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.technicianBindingSource)).BeginInit();
            this.attachmentsTabPage.SuspendLayout();
            this.documentHistoryTabPage.SuspendLayout();
            this.panel8.SuspendLayout();
            this.panel10.SuspendLayout();
            this.contextMenuStrip1.SuspendLayout();
            this.menuStrip1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel4.SuspendLayout();
            this.panel7.SuspendLayout();
            this.panel6.SuspendLayout();
            this.panel3.SuspendLayout();
            this.arPanel.SuspendLayout();
            this.balancePanel.SuspendLayout();
            this.orderHeaderPanel.SuspendLayout();
            this.panel9.SuspendLayout();
            this.panel1.SuspendLayout();
            this.panel12.SuspendLayout();
            this.panel15.SuspendLayout();
            this.totalsPanel.SuspendLayout();
            this.panel13.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
            this.SuspendLayout();
            // 
            // totalStockLabel
            // 
            totalStockLabel.AutoSize = true;
            totalStockLabel.Location = new System.Drawing.Point(3, 34);
            totalStockLabel.Name = "totalStockLabel";
            totalStockLabel.Size = new System.Drawing.Size(38, 13);
            totalStockLabel.TabIndex = 2;
            totalStockLabel.Text = "Stock:";
            // 
            // subTotalLabel
            // 
            subTotalLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            subTotalLabel.AutoSize = true;
            subTotalLabel.Location = new System.Drawing.Point(3, 6);
            subTotalLabel.Name = "subTotalLabel";
            subTotalLabel.Size = new System.Drawing.Size(58, 13);
            subTotalLabel.TabIndex = 8;
            subTotalLabel.Text = "Sub Total:";
            // 
            // totalServiceLabel
            // 
            totalServiceLabel.AutoSize = true;
            totalServiceLabel.Location = new System.Drawing.Point(3, 6);
            totalServiceLabel.Name = "totalServiceLabel";
            totalServiceLabel.Size = new System.Drawing.Size(45, 13);
            totalServiceLabel.TabIndex = 0;
            totalServiceLabel.Text = "Service:";
            // 
            // totalOtherLabel
            // 
            totalOtherLabel.AutoSize = true;
            totalOtherLabel.Location = new System.Drawing.Point(3, 62);
            totalOtherLabel.Name = "totalOtherLabel";
            totalOtherLabel.Size = new System.Drawing.Size(40, 13);
            totalOtherLabel.TabIndex = 4;
            totalOtherLabel.Text = "Other:";
            // 
            // totalOrderLabel
            // 
            totalOrderLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            totalOrderLabel.AutoSize = true;
            totalOrderLabel.Location = new System.Drawing.Point(3, 90);
            totalOrderLabel.Name = "totalOrderLabel";
            totalOrderLabel.Size = new System.Drawing.Size(35, 13);
            totalOrderLabel.TabIndex = 14;
            totalOrderLabel.Text = "Total:";
            // 
            // totalDiscountLabel
            // 
            totalDiscountLabel.AutoSize = true;
            totalDiscountLabel.Location = new System.Drawing.Point(3, 90);
            totalDiscountLabel.Name = "totalDiscountLabel";
            totalDiscountLabel.Size = new System.Drawing.Size(56, 13);
            totalDiscountLabel.TabIndex = 6;
            totalDiscountLabel.Text = "Discount:";
            // 
            // notesLabel
            // 
            notesLabel.AutoSize = true;
            notesLabel.Location = new System.Drawing.Point(3, 6);
            notesLabel.Name = "notesLabel";
            notesLabel.Size = new System.Drawing.Size(40, 13);
            notesLabel.TabIndex = 0;
            notesLabel.Text = "Notes:";
            // 
            // melriVioLabel
            // 
            melriVioLabel.AutoSize = true;
            melriVioLabel.Location = new System.Drawing.Point(3, 6);
            melriVioLabel.Name = "melriVioLabel";
            melriVioLabel.Size = new System.Drawing.Size(80, 13);
            melriVioLabel.TabIndex = 0;
            melriVioLabel.Text = "MelriVio:";
            // 
            // purchaseOrderNumberLabel
            // 
            purchaseOrderNumberLabel.AutoSize = true;
            purchaseOrderNumberLabel.Location = new System.Drawing.Point(3, 34);
            purchaseOrderNumberLabel.Name = "purchaseOrderNumberLabel";
            purchaseOrderNumberLabel.Size = new System.Drawing.Size(35, 13);
            purchaseOrderNumberLabel.TabIndex = 9;
            purchaseOrderNumberLabel.Text = "PO #:";
            // 
            // statusDescriptionLabel
            // 
            statusDescriptionLabel.AutoSize = true;
            statusDescriptionLabel.Location = new System.Drawing.Point(3, 62);
            statusDescriptionLabel.Name = "statusDescriptionLabel";
            statusDescriptionLabel.Size = new System.Drawing.Size(42, 13);
            statusDescriptionLabel.TabIndex = 7;
            statusDescriptionLabel.Text = "Status:";
            // 
            // orderDateLabel
            // 
            orderDateLabel.AutoSize = true;
            orderDateLabel.Location = new System.Drawing.Point(3, 34);
            orderDateLabel.Name = "orderDateLabel";
            orderDateLabel.Size = new System.Drawing.Size(57, 13);
            orderDateLabel.TabIndex = 3;
            orderDateLabel.Text = "Doc Date:";
            // 
            // orderNumberLabel
            // 
            orderNumberLabel.AutoSize = true;
            orderNumberLabel.Location = new System.Drawing.Point(3, 6);
            orderNumberLabel.Name = "orderNumberLabel";
            orderNumberLabel.Size = new System.Drawing.Size(40, 13);
            orderNumberLabel.TabIndex = 2;
            orderNumberLabel.Text = "Doc #:";
            // 
            // totalShopSuppliesLabel
            // 
            totalShopSuppliesLabel.AutoSize = true;
            totalShopSuppliesLabel.Location = new System.Drawing.Point(171, 6);
            totalShopSuppliesLabel.Name = "totalShopSuppliesLabel";
            totalShopSuppliesLabel.Size = new System.Drawing.Size(84, 13);
            totalShopSuppliesLabel.TabIndex = 11;
            totalShopSuppliesLabel.Text = "Shop Supplies:";
            // 
            // arLabel
            // 
            arLabel.AutoSize = true;
            arLabel.Location = new System.Drawing.Point(3, 6);
            arLabel.Name = "arLabel";
            arLabel.Size = new System.Drawing.Size(50, 13);
            arLabel.TabIndex = 13;
            arLabel.Text = "Balance:";
            // 
            // resourceScheduleIdLabel
            // 
            resourceScheduleIdLabel.AutoSize = true;
            resourceScheduleIdLabel.Location = new System.Drawing.Point(3, 6);
            resourceScheduleIdLabel.Name = "resourceScheduleIdLabel";
            resourceScheduleIdLabel.Size = new System.Drawing.Size(28, 13);
            resourceScheduleIdLabel.TabIndex = 0;
            resourceScheduleIdLabel.Text = "Bay:";
            // 
            // technicianIdLabel
            // 
            technicianIdLabel.AutoSize = true;
            technicianIdLabel.Location = new System.Drawing.Point(3, 33);
            technicianIdLabel.Name = "technicianIdLabel";
            technicianIdLabel.Size = new System.Drawing.Size(64, 13);
            technicianIdLabel.TabIndex = 2;
            technicianIdLabel.Text = "Technician:";
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new System.Drawing.Point(3, 6);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(32, 13);
            label1.TabIndex = 13;
            label1.Text = "Paid:";
            // 
            // label3
            // 
            label3.AutoSize = true;
            label3.Location = new System.Drawing.Point(3, 34);
            label3.Name = "label3";
            label3.Size = new System.Drawing.Size(31, 13);
            label3.TabIndex = 15;
            label3.Text = "Due:";
            // 
            // orderHeaderBindingSource
            // 
            this.orderHeaderBindingSource.DataSource = typeof(MelriVio.Data.OrderHeader);
            this.orderHeaderBindingSource.DataSourceChanged += new System.EventHandler(this.orderHeaderBindingSource_DataSourceChanged);
            this.orderHeaderBindingSource.CurrentItemChanged += new System.EventHandler(this.orderHeaderBindingSource_CurrentItemChanged);
            // 
            // orderTabControl
            // 
            this.orderTabControl.Controls.Add(this.voidTabPage);
            this.orderTabControl.Controls.Add(this.symptomsTabPage);
            this.orderTabControl.Controls.Add(this.serviceTabPage);
            this.orderTabControl.Controls.Add(this.stockTabPage);
            this.orderTabControl.Controls.Add(this.otherItemsTabPage);
            this.orderTabControl.Controls.Add(this.paymentsTabPage);
            this.orderTabControl.Controls.Add(this.allocationTabPage);
            this.orderTabControl.Controls.Add(this.attachmentsTabPage);
            this.orderTabControl.Controls.Add(this.documentHistoryTabPage);
            this.orderTabControl.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderTabControl.Location = new System.Drawing.Point(10, 180);
            this.orderTabControl.Name = "orderTabControl";
            this.orderTabControl.SelectedIndex = 0;
            this.orderTabControl.Size = new System.Drawing.Size(985, 237);
            this.orderTabControl.TabIndex = 10;
            // 
            // voidTabPage
            // 
            this.voidTabPage.Controls.Add(this.voidNotesTextBox);
            this.voidTabPage.Location = new System.Drawing.Point(4, 22);
            this.voidTabPage.Name = "voidTabPage";
            this.voidTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.voidTabPage.Size = new System.Drawing.Size(977, 211);
            this.voidTabPage.TabIndex = 5;
            this.voidTabPage.Text = "Void (F2)";
            this.voidTabPage.UseVisualStyleBackColor = true;
            // 
            // voidNotesTextBox
            // 
            this.voidNotesTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "VoidReason", true));
            this.voidNotesTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.voidNotesTextBox.Location = new System.Drawing.Point(10, 10);
            this.voidNotesTextBox.Multiline = true;
            this.voidNotesTextBox.Name = "voidNotesTextBox";
            this.voidNotesTextBox.Size = new System.Drawing.Size(957, 191);
            this.voidNotesTextBox.TabIndex = 1;
            // 
            // symptomsTabPage
            // 
            this.symptomsTabPage.Controls.Add(this.orderDetailNeedAttentionUserControl1);
            this.symptomsTabPage.ImageIndex = 1;
            this.symptomsTabPage.Location = new System.Drawing.Point(4, 22);
            this.symptomsTabPage.Name = "symptomsTabPage";
            this.symptomsTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.symptomsTabPage.Size = new System.Drawing.Size(977, 211);
            this.symptomsTabPage.TabIndex = 0;
            this.symptomsTabPage.Text = "Symptoms (F3)";
            this.symptomsTabPage.ToolTipText = "Symptoms and resolution";
            this.symptomsTabPage.UseVisualStyleBackColor = true;
            // 
            // orderDetailNeedAttentionUserControl1
            // 
            this.orderDetailNeedAttentionUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.orderDetailNeedAttentionUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderDetailNeedAttentionUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.orderDetailNeedAttentionUserControl1.Location = new System.Drawing.Point(10, 10);
            this.orderDetailNeedAttentionUserControl1.Name = "orderDetailNeedAttentionUserControl1";
            this.orderDetailNeedAttentionUserControl1.Size = new System.Drawing.Size(953, 191);
            this.orderDetailNeedAttentionUserControl1.TabIndex = 0;
            this.orderDetailNeedAttentionUserControl1.DataChanged += new System.EventHandler(this.childControlDataChanged);
            // 
            // serviceTabPage
            // 
            this.serviceTabPage.Controls.Add(this.orderDetailServiceLabourUserControl1);
            this.serviceTabPage.ImageIndex = 3;
            this.serviceTabPage.Location = new System.Drawing.Point(4, 22);
            this.serviceTabPage.Name = "serviceTabPage";
            this.serviceTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.serviceTabPage.Size = new System.Drawing.Size(977, 211);
            this.serviceTabPage.TabIndex = 1;
            this.serviceTabPage.Text = "Service (F4)";
            this.serviceTabPage.UseVisualStyleBackColor = true;
            // 
            // orderDetailServiceLabourUserControl1
            // 
            this.orderDetailServiceLabourUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.orderDetailServiceLabourUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderDetailServiceLabourUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.orderDetailServiceLabourUserControl1.Location = new System.Drawing.Point(10, 10);
            this.orderDetailServiceLabourUserControl1.Name = "orderDetailServiceLabourUserControl1";
            this.orderDetailServiceLabourUserControl1.Size = new System.Drawing.Size(953, 191);
            this.orderDetailServiceLabourUserControl1.TabIndex = 0;
            this.orderDetailServiceLabourUserControl1.DataChanged += new System.EventHandler(this.childControlDataChanged);
            // 
            // stockTabPage
            // 
            this.stockTabPage.AutoScroll = true;
            this.stockTabPage.Controls.Add(this.orderDetailStockItemUserControl1);
            this.stockTabPage.ImageIndex = 0;
            this.stockTabPage.Location = new System.Drawing.Point(4, 22);
            this.stockTabPage.Name = "stockTabPage";
            this.stockTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.stockTabPage.Size = new System.Drawing.Size(977, 211);
            this.stockTabPage.TabIndex = 2;
            this.stockTabPage.Text = "Stock (F5)";
            this.stockTabPage.UseVisualStyleBackColor = true;
            // 
            // orderDetailStockItemUserControl1
            // 
            this.orderDetailStockItemUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.orderDetailStockItemUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderDetailStockItemUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.orderDetailStockItemUserControl1.Location = new System.Drawing.Point(10, 10);
            this.orderDetailStockItemUserControl1.Name = "orderDetailStockItemUserControl1";
            this.orderDetailStockItemUserControl1.Size = new System.Drawing.Size(953, 191);
            this.orderDetailStockItemUserControl1.TabIndex = 0;
            this.orderDetailStockItemUserControl1.DataChanged += new System.EventHandler(this.childControlDataChanged);
            // 
            // otherItemsTabPage
            // 
            this.otherItemsTabPage.Controls.Add(this.orderDetailOtherItemUserControl1);
            this.otherItemsTabPage.ImageIndex = 2;
            this.otherItemsTabPage.Location = new System.Drawing.Point(4, 22);
            this.otherItemsTabPage.Name = "otherItemsTabPage";
            this.otherItemsTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.otherItemsTabPage.Size = new System.Drawing.Size(977, 211);
            this.otherItemsTabPage.TabIndex = 3;
            this.otherItemsTabPage.Text = "Other (F6)";
            this.otherItemsTabPage.UseVisualStyleBackColor = true;
            // 
            // orderDetailOtherItemUserControl1
            // 
            this.orderDetailOtherItemUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.orderDetailOtherItemUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderDetailOtherItemUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.orderDetailOtherItemUserControl1.Location = new System.Drawing.Point(10, 10);
            this.orderDetailOtherItemUserControl1.Name = "orderDetailOtherItemUserControl1";
            this.orderDetailOtherItemUserControl1.Size = new System.Drawing.Size(953, 191);
            this.orderDetailOtherItemUserControl1.TabIndex = 0;
            this.orderDetailOtherItemUserControl1.DataChanged += new System.EventHandler(this.childControlDataChanged);
            // 
            // paymentsTabPage
            // 
            this.paymentsTabPage.Controls.Add(this.checkoutHistoryUserControl1);
            this.paymentsTabPage.Location = new System.Drawing.Point(4, 22);
            this.paymentsTabPage.Name = "paymentsTabPage";
            this.paymentsTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.paymentsTabPage.Size = new System.Drawing.Size(977, 211);
            this.paymentsTabPage.TabIndex = 4;
            this.paymentsTabPage.Text = "Payments (F7)";
            this.paymentsTabPage.UseVisualStyleBackColor = true;
            // 
            // checkoutHistoryUserControl1
            // 
            this.checkoutHistoryUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.checkoutHistoryUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.checkoutHistoryUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.checkoutHistoryUserControl1.Location = new System.Drawing.Point(10, 10);
            this.checkoutHistoryUserControl1.Name = "checkoutHistoryUserControl1";
            this.checkoutHistoryUserControl1.Size = new System.Drawing.Size(953, 191);
            this.checkoutHistoryUserControl1.TabIndex = 0;
            // 
            // allocationTabPage
            // 
            this.allocationTabPage.Controls.Add(this.allocationPanel);
            this.allocationTabPage.Location = new System.Drawing.Point(4, 22);
            this.allocationTabPage.Name = "allocationTabPage";
            this.allocationTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.allocationTabPage.Size = new System.Drawing.Size(977, 211);
            this.allocationTabPage.TabIndex = 7;
            this.allocationTabPage.Text = "Resource Allocation (F8)";
            this.allocationTabPage.UseVisualStyleBackColor = true;
            // 
            // allocationPanel
            // 
            this.allocationPanel.Controls.Add(resourceScheduleIdLabel);
            this.allocationPanel.Controls.Add(technicianIdLabel);
            this.allocationPanel.Controls.Add(this.resourceScheduleIdComboBox);
            this.allocationPanel.Controls.Add(this.technicianIdComboBox);
            this.allocationPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.allocationPanel.Location = new System.Drawing.Point(10, 10);
            this.allocationPanel.Name = "allocationPanel";
            this.allocationPanel.Size = new System.Drawing.Size(957, 191);
            this.allocationPanel.TabIndex = 4;
            // 
            // resourceScheduleIdComboBox
            // 
            this.resourceScheduleIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.orderHeaderBindingSource, "ResourceSchedule", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.resourceScheduleIdComboBox.DataSource = this.resourceScheduleBindingSource;
            this.resourceScheduleIdComboBox.DisplayMember = "Name";
            this.resourceScheduleIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.resourceScheduleIdComboBox.FormattingEnabled = true;
            this.resourceScheduleIdComboBox.Location = new System.Drawing.Point(74, 3);
            this.resourceScheduleIdComboBox.Name = "resourceScheduleIdComboBox";
            this.resourceScheduleIdComboBox.Size = new System.Drawing.Size(121, 21);
            this.resourceScheduleIdComboBox.TabIndex = 1;
            this.resourceScheduleIdComboBox.ValueMember = "Id";
            // 
            // resourceScheduleBindingSource
            // 
            this.resourceScheduleBindingSource.DataSource = typeof(MelriVio.Data.ResourceSchedule);
            // 
            // technicianIdComboBox
            // 
            this.technicianIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.orderHeaderBindingSource, "Technician", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.technicianIdComboBox.DataSource = this.technicianBindingSource;
            this.technicianIdComboBox.DisplayMember = "Name";
            this.technicianIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.technicianIdComboBox.FormattingEnabled = true;
            this.technicianIdComboBox.Location = new System.Drawing.Point(74, 30);
            this.technicianIdComboBox.Name = "technicianIdComboBox";
            this.technicianIdComboBox.Size = new System.Drawing.Size(194, 21);
            this.technicianIdComboBox.TabIndex = 3;
            this.technicianIdComboBox.ValueMember = "Id";
            // 
            // technicianBindingSource
            // 
            this.technicianBindingSource.DataSource = typeof(MelriVio.Data.Technician);
            // 
            // attachmentsTabPage
            // 
            this.attachmentsTabPage.Controls.Add(this.attachmentListUserControl1);
            this.attachmentsTabPage.Location = new System.Drawing.Point(4, 22);
            this.attachmentsTabPage.Name = "attachmentsTabPage";
            this.attachmentsTabPage.Padding = new System.Windows.Forms.Padding(3, 10, 10, 10);
            this.attachmentsTabPage.Size = new System.Drawing.Size(977, 211);
            this.attachmentsTabPage.TabIndex = 10;
            this.attachmentsTabPage.Text = "Attachments (F9)";
            this.attachmentsTabPage.UseVisualStyleBackColor = true;
            // 
            // attachmentListUserControl1
            // 
            this.attachmentListUserControl1.ActiveFilter = MelriVio.ActiveFilter.Active;
            this.attachmentListUserControl1.BackColor = System.Drawing.Color.White;
            this.attachmentListUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.attachmentListUserControl1.FindString = null;
            this.attachmentListUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.attachmentListUserControl1.Location = new System.Drawing.Point(3, 10);
            this.attachmentListUserControl1.Name = "attachmentListUserControl1";
            this.attachmentListUserControl1.ParentId = 0;
            this.attachmentListUserControl1.ParentType = null;
            this.attachmentListUserControl1.Size = new System.Drawing.Size(960, 191);
            this.attachmentListUserControl1.TabIndex = 0;
            this.attachmentListUserControl1.DataChanged += new System.EventHandler(this.attachmentListUserControl1_DataChanged);
            // 
            // documentHistoryTabPage
            // 
            this.documentHistoryTabPage.Controls.Add(this.documentHistoryUserControl1);
            this.documentHistoryTabPage.Location = new System.Drawing.Point(4, 22);
            this.documentHistoryTabPage.Name = "documentHistoryTabPage";
            this.documentHistoryTabPage.Padding = new System.Windows.Forms.Padding(10);
            this.documentHistoryTabPage.Size = new System.Drawing.Size(977, 211);
            this.documentHistoryTabPage.TabIndex = 6;
            this.documentHistoryTabPage.Text = "Document History (F10)";
            this.documentHistoryTabPage.UseVisualStyleBackColor = true;
            // 
            // documentHistoryUserControl1
            // 
            this.documentHistoryUserControl1.BackColor = System.Drawing.SystemColors.Window;
            this.documentHistoryUserControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.documentHistoryUserControl1.Location = new System.Drawing.Point(10, 10);
            this.documentHistoryUserControl1.Name = "documentHistoryUserControl1";
            this.documentHistoryUserControl1.Size = new System.Drawing.Size(953, 191);
            this.documentHistoryUserControl1.TabIndex = 0;
            this.documentHistoryUserControl1.DocumentClick += new System.EventHandler<MelriVio.DocumentClickEventArgs>(this.documentHistoryUserControl1_DocumentClick);
            // 
            // panel8
            // 
            this.panel8.Controls.Add(this.panel10);
            this.panel8.Controls.Add(this.menuStrip1);
            this.panel8.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel8.Location = new System.Drawing.Point(0, 0);
            this.panel8.Name = "panel8";
            this.panel8.Padding = new System.Windows.Forms.Padding(0, 6, 0, 0);
            this.panel8.Size = new System.Drawing.Size(403, 114);
            this.panel8.TabIndex = 11;
            // 
            // panel10
            // 
            this.panel10.Controls.Add(this.listView1);
            this.panel10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel10.Location = new System.Drawing.Point(0, 6);
            this.panel10.Name = "panel10";
            this.panel10.Padding = new System.Windows.Forms.Padding(0, 0, 3, 0);
            this.panel10.Size = new System.Drawing.Size(403, 108);
            this.panel10.TabIndex = 12;
            // 
            // listView1
            // 
            this.listView1.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.columnHeader1});
            this.listView1.ContextMenuStrip = this.contextMenuStrip1;
            this.listView1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.listView1.FullRowSelect = true;
            this.listView1.Location = new System.Drawing.Point(0, 0);
            this.listView1.Name = "listView1";
            this.listView1.Size = new System.Drawing.Size(400, 108);
            this.listView1.SmallImageList = this.imageList1;
            this.listView1.TabIndex = 13;
            this.listView1.TabStop = false;
            this.listView1.UseCompatibleStateImageBehavior = false;
            this.listView1.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "Reminder";
            this.columnHeader1.Width = 292;
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.openOrderToolStripMenuItem,
            this.toolStripSeparator1,
            this.markResolvedToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(153, 76);
            // 
            // openOrderToolStripMenuItem
            // 
            this.openOrderToolStripMenuItem.Image = global::MelriVio.Properties.Resources.openHS;
            this.openOrderToolStripMenuItem.Name = "openOrderToolStripMenuItem";
            this.openOrderToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.openOrderToolStripMenuItem.Text = "Open...";
            this.openOrderToolStripMenuItem.Click += new System.EventHandler(this.openOrderToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(149, 6);
            // 
            // markResolvedToolStripMenuItem
            // 
            this.markResolvedToolStripMenuItem.Name = "markResolvedToolStripMenuItem";
            this.markResolvedToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.markResolvedToolStripMenuItem.Text = "Mark Resolved";
            this.markResolvedToolStripMenuItem.Click += new System.EventHandler(this.markResolvedToolStripMenuItem_Click);
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            this.imageList1.Images.SetKeyName(0, "Alerts.png");
            // 
            // menuStrip1
            // 
            this.menuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.hiddenToolStripMenuItem});
            this.menuStrip1.Location = new System.Drawing.Point(0, 6);
            this.menuStrip1.Name = "menuStrip1";
            this.menuStrip1.Size = new System.Drawing.Size(403, 24);
            this.menuStrip1.TabIndex = 13;
            this.menuStrip1.Text = "menuStrip1";
            this.menuStrip1.Visible = false;
            // 
            // hiddenToolStripMenuItem
            // 
            this.hiddenToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.voidToolStripMenuItem,
            this.symptomsToolStripMenuItem,
            this.serviceToolStripMenuItem,
            this.stockToolStripMenuItem,
            this.otherToolStripMenuItem,
            this.paymentsToolStripMenuItem,
            this.resourcesToolStripMenuItem,
            this.attachmentsToolStripMenuItem,
            this.historyToolStripMenuItem});
            this.hiddenToolStripMenuItem.Name = "hiddenToolStripMenuItem";
            this.hiddenToolStripMenuItem.Size = new System.Drawing.Size(58, 20);
            this.hiddenToolStripMenuItem.Text = "Hidden";
            // 
            // voidToolStripMenuItem
            // 
            this.voidToolStripMenuItem.Name = "voidToolStripMenuItem";
            this.voidToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2;
            this.voidToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.voidToolStripMenuItem.Text = "Void";
            this.voidToolStripMenuItem.Click += new System.EventHandler(this.voidToolStripMenuItem_Click);
            // 
            // symptomsToolStripMenuItem
            // 
            this.symptomsToolStripMenuItem.Name = "symptomsToolStripMenuItem";
            this.symptomsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F3;
            this.symptomsToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.symptomsToolStripMenuItem.Text = "Symptoms";
            this.symptomsToolStripMenuItem.Click += new System.EventHandler(this.symptomsToolStripMenuItem_Click);
            // 
            // serviceToolStripMenuItem
            // 
            this.serviceToolStripMenuItem.Name = "serviceToolStripMenuItem";
            this.serviceToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4;
            this.serviceToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.serviceToolStripMenuItem.Text = "Service";
            this.serviceToolStripMenuItem.Click += new System.EventHandler(this.serviceToolStripMenuItem_Click);
            // 
            // stockToolStripMenuItem
            // 
            this.stockToolStripMenuItem.Name = "stockToolStripMenuItem";
            this.stockToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5;
            this.stockToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.stockToolStripMenuItem.Text = "Stock";
            this.stockToolStripMenuItem.Click += new System.EventHandler(this.stockToolStripMenuItem_Click);
            // 
            // otherToolStripMenuItem
            // 
            this.otherToolStripMenuItem.Name = "otherToolStripMenuItem";
            this.otherToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6;
            this.otherToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.otherToolStripMenuItem.Text = "Other";
            this.otherToolStripMenuItem.Click += new System.EventHandler(this.otherToolStripMenuItem_Click);
            // 
            // paymentsToolStripMenuItem
            // 
            this.paymentsToolStripMenuItem.Name = "paymentsToolStripMenuItem";
            this.paymentsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7;
            this.paymentsToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.paymentsToolStripMenuItem.Text = "Payments";
            this.paymentsToolStripMenuItem.Click += new System.EventHandler(this.paymentsToolStripMenuItem_Click);
            // 
            // resourcesToolStripMenuItem
            // 
            this.resourcesToolStripMenuItem.Name = "resourcesToolStripMenuItem";
            this.resourcesToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8;
            this.resourcesToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.resourcesToolStripMenuItem.Text = "Resources";
            this.resourcesToolStripMenuItem.Click += new System.EventHandler(this.resourcesToolStripMenuItem_Click);
            // 
            // attachmentsToolStripMenuItem
            // 
            this.attachmentsToolStripMenuItem.Name = "attachmentsToolStripMenuItem";
            this.attachmentsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9;
            this.attachmentsToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.attachmentsToolStripMenuItem.Text = "Attachments";
            this.attachmentsToolStripMenuItem.Click += new System.EventHandler(this.attachmentsToolStripMenuItem_Click);
            // 
            // historyToolStripMenuItem
            // 
            this.historyToolStripMenuItem.Name = "historyToolStripMenuItem";
            this.historyToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F10;
            this.historyToolStripMenuItem.Size = new System.Drawing.Size(161, 22);
            this.historyToolStripMenuItem.Text = "History";
            this.historyToolStripMenuItem.Click += new System.EventHandler(this.historyToolStripMenuItem_Click);
            // 
            // tax2Label
            // 
            this.tax2Label.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.tax2Label.AutoSize = true;
            this.tax2Label.Location = new System.Drawing.Point(3, 62);
            this.tax2Label.Name = "tax2Label";
            this.tax2Label.Size = new System.Drawing.Size(32, 13);
            this.tax2Label.TabIndex = 12;
            this.tax2Label.Text = "Tax2:";
            // 
            // tax2TextBox
            // 
            this.tax2TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.tax2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "Tax2", true, System.Windows.Forms.DataSourceUpdateMode.Never, null, "N2"));
            this.tax2TextBox.Location = new System.Drawing.Point(106, 59);
            this.tax2TextBox.Name = "tax2TextBox";
            this.tax2TextBox.ReadOnly = true;
            this.tax2TextBox.Size = new System.Drawing.Size(100, 22);
            this.tax2TextBox.TabIndex = 13;
            this.tax2TextBox.TabStop = false;
            this.tax2TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // tax1Label
            // 
            this.tax1Label.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.tax1Label.AutoSize = true;
            this.tax1Label.Location = new System.Drawing.Point(3, 34);
            this.tax1Label.Name = "tax1Label";
            this.tax1Label.Size = new System.Drawing.Size(32, 13);
            this.tax1Label.TabIndex = 10;
            this.tax1Label.Text = "Tax1:";
            // 
            // tax1TextBox
            // 
            this.tax1TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.tax1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "Tax1", true, System.Windows.Forms.DataSourceUpdateMode.Never, null, "N2"));
            this.tax1TextBox.Location = new System.Drawing.Point(106, 31);
            this.tax1TextBox.Name = "tax1TextBox";
            this.tax1TextBox.ReadOnly = true;
            this.tax1TextBox.Size = new System.Drawing.Size(100, 22);
            this.tax1TextBox.TabIndex = 11;
            this.tax1TextBox.TabStop = false;
            this.tax1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // totalStockTextBox
            // 
            this.totalStockTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "TotalStock", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "N2"));
            this.totalStockTextBox.Location = new System.Drawing.Point(65, 31);
            this.totalStockTextBox.Name = "totalStockTextBox";
            this.totalStockTextBox.ReadOnly = true;
            this.totalStockTextBox.Size = new System.Drawing.Size(100, 22);
            this.totalStockTextBox.TabIndex = 3;
            this.totalStockTextBox.TabStop = false;
            this.totalStockTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // subTotalTextBox
            // 
            this.subTotalTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.subTotalTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "SubTotal", true, System.Windows.Forms.DataSourceUpdateMode.Never, null, "N2"));
            this.subTotalTextBox.Location = new System.Drawing.Point(106, 3);
            this.subTotalTextBox.Name = "subTotalTextBox";
            this.subTotalTextBox.ReadOnly = true;
            this.subTotalTextBox.Size = new System.Drawing.Size(100, 22);
            this.subTotalTextBox.TabIndex = 9;
            this.subTotalTextBox.TabStop = false;
            this.subTotalTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // totalServiceTextBox
            // 
            this.totalServiceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "TotalService", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "N2"));
            this.totalServiceTextBox.Location = new System.Drawing.Point(65, 3);
            this.totalServiceTextBox.Name = "totalServiceTextBox";
            this.totalServiceTextBox.ReadOnly = true;
            this.totalServiceTextBox.Size = new System.Drawing.Size(100, 22);
            this.totalServiceTextBox.TabIndex = 1;
            this.totalServiceTextBox.TabStop = false;
            this.totalServiceTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // totalOtherTextBox
            // 
            this.totalOtherTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "TotalOther", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "N2"));
            this.totalOtherTextBox.Location = new System.Drawing.Point(65, 59);
            this.totalOtherTextBox.Name = "totalOtherTextBox";
            this.totalOtherTextBox.ReadOnly = true;
            this.totalOtherTextBox.Size = new System.Drawing.Size(100, 22);
            this.totalOtherTextBox.TabIndex = 5;
            this.totalOtherTextBox.TabStop = false;
            this.totalOtherTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // totalOrderTextBox
            // 
            this.totalOrderTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.totalOrderTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "Total", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "N2"));
            this.totalOrderTextBox.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.totalOrderTextBox.Location = new System.Drawing.Point(106, 87);
            this.totalOrderTextBox.Name = "totalOrderTextBox";
            this.totalOrderTextBox.ReadOnly = true;
            this.totalOrderTextBox.Size = new System.Drawing.Size(100, 22);
            this.totalOrderTextBox.TabIndex = 15;
            this.totalOrderTextBox.TabStop = false;
            this.totalOrderTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // totalDiscountTextBox
            // 
            this.totalDiscountTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "TotalDiscount", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "N2"));
            this.totalDiscountTextBox.Location = new System.Drawing.Point(65, 87);
            this.totalDiscountTextBox.Name = "totalDiscountTextBox";
            this.totalDiscountTextBox.ReadOnly = true;
            this.totalDiscountTextBox.Size = new System.Drawing.Size(100, 22);
            this.totalDiscountTextBox.TabIndex = 7;
            this.totalDiscountTextBox.TabStop = false;
            this.totalDiscountTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.panel5);
            this.panel2.Controls.Add(this.panel3);
            this.panel2.Controls.Add(this.panel1);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(10, 10);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(985, 170);
            this.panel2.TabIndex = 0;
            // 
            // panel5
            // 
            this.panel5.AutoScroll = true;
            this.panel5.Controls.Add(this.panel4);
            this.panel5.Controls.Add(this.dottedLine3);
            this.panel5.Controls.Add(this.panel6);
            this.panel5.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel5.Location = new System.Drawing.Point(476, 0);
            this.panel5.Name = "panel5";
            this.panel5.Padding = new System.Windows.Forms.Padding(10, 0, 10, 3);
            this.panel5.Size = new System.Drawing.Size(299, 170);
            this.panel5.TabIndex = 4;
            // 
            // panel4
            // 
            this.panel4.AutoScroll = true;
            this.panel4.Controls.Add(this.notesTextBox);
            this.panel4.Controls.Add(this.panel7);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel4.Location = new System.Drawing.Point(10, 63);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(279, 104);
            this.panel4.TabIndex = 4;
            // 
            // notesTextBox
            // 
            this.notesTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "Notes", true));
            this.notesTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.notesTextBox.Location = new System.Drawing.Point(0, 24);
            this.notesTextBox.Multiline = true;
            this.notesTextBox.Name = "notesTextBox";
            this.notesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.notesTextBox.Size = new System.Drawing.Size(279, 80);
            this.notesTextBox.TabIndex = 1;
            // 
            // panel7
            // 
            this.panel7.Controls.Add(notesLabel);
            this.panel7.Controls.Add(this.printNotesCheckBox);
            this.panel7.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel7.Location = new System.Drawing.Point(0, 0);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(279, 24);
            this.panel7.TabIndex = 7;
            // 
            // printNotesCheckBox
            // 
            this.printNotesCheckBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.printNotesCheckBox.AutoSize = true;
            this.printNotesCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.orderHeaderBindingSource, "PrintNotes", true));
            this.printNotesCheckBox.Location = new System.Drawing.Point(193, 5);
            this.printNotesCheckBox.Name = "printNotesCheckBox";
            this.printNotesCheckBox.Size = new System.Drawing.Size(83, 17);
            this.printNotesCheckBox.TabIndex = 1;
            this.printNotesCheckBox.TabStop = false;
            this.printNotesCheckBox.Text = "Print Notes";
            this.printNotesCheckBox.UseVisualStyleBackColor = true;
            // 
            // dottedLine3
            // 
            this.dottedLine3.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine3.Location = new System.Drawing.Point(10, 56);
            this.dottedLine3.Name = "dottedLine3";
            this.dottedLine3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine3.Size = new System.Drawing.Size(279, 7);
            this.dottedLine3.TabIndex = 6;
            this.dottedLine3.TabStop = false;
            this.dottedLine3.Text = "dottedLine3";
            // 
            // panel6
            // 
            this.panel6.Controls.Add(this.melriVioTextBox);
            this.panel6.Controls.Add(melriVioLabel);
            this.panel6.Controls.Add(this.purchaseOrderNumberTextBox);
            this.panel6.Controls.Add(purchaseOrderNumberLabel);
            this.panel6.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel6.Location = new System.Drawing.Point(10, 0);
            this.panel6.Name = "panel6";
            this.panel6.Padding = new System.Windows.Forms.Padding(0, 6, 0, 0);
            this.panel6.Size = new System.Drawing.Size(279, 56);
            this.panel6.TabIndex = 5;
            // 
            // melriVioTextBox
            // 
            this.melriVioTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.melriVioTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "MelriVio", true));
            this.melriVioTextBox.Location = new System.Drawing.Point(89, 3);
            this.melriVioTextBox.Name = "melriVioTextBox";
            this.melriVioTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.melriVioTextBox.Size = new System.Drawing.Size(187, 22);
            this.melriVioTextBox.TabIndex = 1;
            // 
            // purchaseOrderNumberTextBox
            // 
            this.purchaseOrderNumberTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.purchaseOrderNumberTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "PurchaseOrderNumber", true));
            this.purchaseOrderNumberTextBox.Location = new System.Drawing.Point(89, 31);
            this.purchaseOrderNumberTextBox.Name = "purchaseOrderNumberTextBox";
            this.purchaseOrderNumberTextBox.Size = new System.Drawing.Size(187, 22);
            this.purchaseOrderNumberTextBox.TabIndex = 10;
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.arPanel);
            this.panel3.Controls.Add(this.balancePanel);
            this.panel3.Controls.Add(this.orderHeaderPanel);
            this.panel3.Controls.Add(this.panel9);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel3.Location = new System.Drawing.Point(775, 0);
            this.panel3.Name = "panel3";
            this.panel3.Padding = new System.Windows.Forms.Padding(0, 0, 0, 3);
            this.panel3.Size = new System.Drawing.Size(210, 170);
            this.panel3.TabIndex = 8;
            // 
            // arPanel
            // 
            this.arPanel.Controls.Add(arLabel);
            this.arPanel.Controls.Add(this.arTextBox);
            this.arPanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.arPanel.Location = new System.Drawing.Point(0, 170);
            this.arPanel.Name = "arPanel";
            this.arPanel.Size = new System.Drawing.Size(210, 28);
            this.arPanel.TabIndex = 9;
            this.arPanel.Visible = false;
            // 
            // arTextBox
            // 
            this.arTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.arTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "ArBalance", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation, null, "N2"));
            this.arTextBox.Location = new System.Drawing.Point(83, 3);
            this.arTextBox.Name = "arTextBox";
            this.arTextBox.ReadOnly = true;
            this.arTextBox.Size = new System.Drawing.Size(124, 22);
            this.arTextBox.TabIndex = 14;
            this.arTextBox.TabStop = false;
            this.arTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // balancePanel
            // 
            this.balancePanel.Controls.Add(label3);
            this.balancePanel.Controls.Add(this.textBox2);
            this.balancePanel.Controls.Add(label1);
            this.balancePanel.Controls.Add(this.textBox1);
            this.balancePanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.balancePanel.Location = new System.Drawing.Point(0, 114);
            this.balancePanel.Name = "balancePanel";
            this.balancePanel.Size = new System.Drawing.Size(210, 56);
            this.balancePanel.TabIndex = 10;
            this.balancePanel.Visible = false;
            // 
            // textBox2
            // 
            this.textBox2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textBox2.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "BalanceDue", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.textBox2.Location = new System.Drawing.Point(83, 31);
            this.textBox2.Name = "textBox2";
            this.textBox2.ReadOnly = true;
            this.textBox2.Size = new System.Drawing.Size(124, 22);
            this.textBox2.TabIndex = 16;
            this.textBox2.TabStop = false;
            this.textBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // textBox1
            // 
            this.textBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.textBox1.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "AmountPaid", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.textBox1.Location = new System.Drawing.Point(83, 3);
            this.textBox1.Name = "textBox1";
            this.textBox1.ReadOnly = true;
            this.textBox1.Size = new System.Drawing.Size(124, 22);
            this.textBox1.TabIndex = 14;
            this.textBox1.TabStop = false;
            this.textBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // orderHeaderPanel
            // 
            this.orderHeaderPanel.AutoScroll = true;
            this.orderHeaderPanel.Controls.Add(this.documentDateDateTimePicker);
            this.orderHeaderPanel.Controls.Add(statusDescriptionLabel);
            this.orderHeaderPanel.Controls.Add(this.statusDescriptionTextBox);
            this.orderHeaderPanel.Controls.Add(orderDateLabel);
            this.orderHeaderPanel.Controls.Add(orderNumberLabel);
            this.orderHeaderPanel.Controls.Add(this.orderNumberTextBox);
            this.orderHeaderPanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.orderHeaderPanel.Location = new System.Drawing.Point(0, 29);
            this.orderHeaderPanel.Name = "orderHeaderPanel";
            this.orderHeaderPanel.Size = new System.Drawing.Size(210, 85);
            this.orderHeaderPanel.TabIndex = 7;
            // 
            // documentDateDateTimePicker
            // 
            this.documentDateDateTimePicker.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.orderHeaderBindingSource, "DocumentDate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.documentDateDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.documentDateDateTimePicker.Location = new System.Drawing.Point(83, 31);
            this.documentDateDateTimePicker.Name = "documentDateDateTimePicker";
            this.documentDateDateTimePicker.Size = new System.Drawing.Size(123, 22);
            this.documentDateDateTimePicker.TabIndex = 9;
            // 
            // statusDescriptionTextBox
            // 
            this.statusDescriptionTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.statusDescriptionTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "StatusDescription", true));
            this.statusDescriptionTextBox.Location = new System.Drawing.Point(83, 59);
            this.statusDescriptionTextBox.Name = "statusDescriptionTextBox";
            this.statusDescriptionTextBox.ReadOnly = true;
            this.statusDescriptionTextBox.Size = new System.Drawing.Size(124, 22);
            this.statusDescriptionTextBox.TabIndex = 8;
            this.statusDescriptionTextBox.TabStop = false;
            this.statusDescriptionTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // orderNumberTextBox
            // 
            this.orderNumberTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.orderNumberTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "DocumentNumber", true));
            this.orderNumberTextBox.Location = new System.Drawing.Point(83, 3);
            this.orderNumberTextBox.Name = "orderNumberTextBox";
            this.orderNumberTextBox.ReadOnly = true;
            this.orderNumberTextBox.Size = new System.Drawing.Size(123, 22);
            this.orderNumberTextBox.TabIndex = 3;
            this.orderNumberTextBox.TabStop = false;
            this.orderNumberTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // panel9
            // 
            this.panel9.Controls.Add(this.label2);
            this.panel9.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel9.Location = new System.Drawing.Point(0, 0);
            this.panel9.Name = "panel9";
            this.panel9.Size = new System.Drawing.Size(210, 29);
            this.panel9.TabIndex = 9;
            // 
            // label2
            // 
            this.label2.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "DocumentTypeDescription", true));
            this.label2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.label2.Font = new System.Drawing.Font("Segoe UI", 11.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label2.Location = new System.Drawing.Point(0, 0);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(210, 29);
            this.label2.TabIndex = 8;
            this.label2.Text = "New Document";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.serviceItemLinkUserControl1);
            this.panel1.Controls.Add(this.dottedLine1);
            this.panel1.Controls.Add(this.customerLinkUserControl1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Left;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(476, 170);
            this.panel1.TabIndex = 1;
            // 
            // serviceItemLinkUserControl1
            // 
            this.serviceItemLinkUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.serviceItemLinkUserControl1.Collapsed = false;
            this.serviceItemLinkUserControl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.serviceItemLinkUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.serviceItemLinkUserControl1.Location = new System.Drawing.Point(0, 36);
            this.serviceItemLinkUserControl1.Name = "serviceItemLinkUserControl1";
            this.serviceItemLinkUserControl1.ShowAddNew = true;
            this.serviceItemLinkUserControl1.Size = new System.Drawing.Size(476, 130);
            this.serviceItemLinkUserControl1.TabIndex = 3;
            this.serviceItemLinkUserControl1.Collapse += new System.EventHandler(this.serviceItemLinkUserControl1_Collapse);
            this.serviceItemLinkUserControl1.DataChanged += new System.EventHandler(this.serviceItemLinkUserControl1_DataChanged);
            this.serviceItemLinkUserControl1.DataSourceChanged += new System.EventHandler(this.serviceItemLinkUserControl1_DataSourceChanged);
            // 
            // dottedLine1
            // 
            this.dottedLine1.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine1.Location = new System.Drawing.Point(0, 29);
            this.dottedLine1.Name = "dottedLine1";
            this.dottedLine1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine1.Size = new System.Drawing.Size(476, 7);
            this.dottedLine1.TabIndex = 1;
            this.dottedLine1.Text = "dottedLine1";
            // 
            // customerLinkUserControl1
            // 
            this.customerLinkUserControl1.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(233)))), ((int)(((byte)(237)))), ((int)(((byte)(241)))));
            this.customerLinkUserControl1.Collapsed = true;
            this.customerLinkUserControl1.Dock = System.Windows.Forms.DockStyle.Top;
            this.customerLinkUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.customerLinkUserControl1.Location = new System.Drawing.Point(0, 0);
            this.customerLinkUserControl1.Name = "customerLinkUserControl1";
            this.customerLinkUserControl1.ShowAddNew = true;
            this.customerLinkUserControl1.Size = new System.Drawing.Size(476, 29);
            this.customerLinkUserControl1.TabIndex = 2;
            this.customerLinkUserControl1.Collapse += new System.EventHandler(this.customerLinkUserControl1_Collapse);
            this.customerLinkUserControl1.DataChanged += new System.EventHandler(this.customerLinkUserControl1_DataChanged);
            this.customerLinkUserControl1.DataSourceChanged += new System.EventHandler(this.customerLinkUserControl1_DataSourceChanged);
            // 
            // panel12
            // 
            this.panel12.Controls.Add(this.panel15);
            this.panel12.Controls.Add(this.totalsPanel);
            this.panel12.Controls.Add(this.panel13);
            this.panel12.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.panel12.Location = new System.Drawing.Point(10, 417);
            this.panel12.Name = "panel12";
            this.panel12.Size = new System.Drawing.Size(985, 114);
            this.panel12.TabIndex = 11;
            // 
            // panel15
            // 
            this.panel15.Controls.Add(this.panel8);
            this.panel15.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel15.Location = new System.Drawing.Point(0, 0);
            this.panel15.Name = "panel15";
            this.panel15.Size = new System.Drawing.Size(403, 114);
            this.panel15.TabIndex = 2;
            // 
            // totalsPanel
            // 
            this.totalsPanel.Controls.Add(totalShopSuppliesLabel);
            this.totalsPanel.Controls.Add(this.overrideShopSuppliesCheckBox);
            this.totalsPanel.Controls.Add(totalStockLabel);
            this.totalsPanel.Controls.Add(this.totalShopSuppliesTextBox);
            this.totalsPanel.Controls.Add(this.totalStockTextBox);
            this.totalsPanel.Controls.Add(totalOtherLabel);
            this.totalsPanel.Controls.Add(this.totalDiscountTextBox);
            this.totalsPanel.Controls.Add(this.totalOtherTextBox);
            this.totalsPanel.Controls.Add(totalDiscountLabel);
            this.totalsPanel.Controls.Add(totalServiceLabel);
            this.totalsPanel.Controls.Add(this.totalServiceTextBox);
            this.totalsPanel.Dock = System.Windows.Forms.DockStyle.Right;
            this.totalsPanel.Location = new System.Drawing.Point(403, 0);
            this.totalsPanel.Name = "totalsPanel";
            this.totalsPanel.Size = new System.Drawing.Size(372, 114);
            this.totalsPanel.TabIndex = 14;
            // 
            // overrideShopSuppliesCheckBox
            // 
            this.overrideShopSuppliesCheckBox.AutoSize = true;
            this.overrideShopSuppliesCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.orderHeaderBindingSource, "OverrideShopSupplies", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.overrideShopSuppliesCheckBox.Location = new System.Drawing.Point(261, 31);
            this.overrideShopSuppliesCheckBox.Name = "overrideShopSuppliesCheckBox";
            this.overrideShopSuppliesCheckBox.Size = new System.Drawing.Size(70, 17);
            this.overrideShopSuppliesCheckBox.TabIndex = 2;
            this.overrideShopSuppliesCheckBox.TabStop = false;
            this.overrideShopSuppliesCheckBox.Text = "Override";
            this.overrideShopSuppliesCheckBox.UseVisualStyleBackColor = true;
            // 
            // totalShopSuppliesTextBox
            // 
            this.totalShopSuppliesTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.orderHeaderBindingSource, "TotalShopSupplies", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.totalShopSuppliesTextBox.DataBindings.Add(new System.Windows.Forms.Binding("ReadOnly", this.orderHeaderBindingSource, "CalculatedShopSupplies", true, System.Windows.Forms.DataSourceUpdateMode.Never));
            this.totalShopSuppliesTextBox.Location = new System.Drawing.Point(261, 3);
            this.totalShopSuppliesTextBox.Name = "totalShopSuppliesTextBox";
            this.totalShopSuppliesTextBox.Size = new System.Drawing.Size(100, 22);
            this.totalShopSuppliesTextBox.TabIndex = 12;
            this.totalShopSuppliesTextBox.TabStop = false;
            this.totalShopSuppliesTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // panel13
            // 
            this.panel13.Controls.Add(this.tax2Label);
            this.panel13.Controls.Add(subTotalLabel);
            this.panel13.Controls.Add(this.tax2TextBox);
            this.panel13.Controls.Add(this.totalOrderTextBox);
            this.panel13.Controls.Add(this.tax1Label);
            this.panel13.Controls.Add(totalOrderLabel);
            this.panel13.Controls.Add(this.tax1TextBox);
            this.panel13.Controls.Add(this.subTotalTextBox);
            this.panel13.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel13.Location = new System.Drawing.Point(775, 0);
            this.panel13.Name = "panel13";
            this.panel13.Size = new System.Drawing.Size(210, 114);
            this.panel13.TabIndex = 15;
            // 
            // nHunspellTextBoxExtender1
            // 
            this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
            this.nHunspellTextBoxExtender1.NumberofSuggestions = NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers.Five;
            this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
            this.nHunspellTextBoxExtender1.SpellAsYouType = true;
            // 
            // OrderUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.orderTabControl);
            this.Controls.Add(this.panel12);
            this.Controls.Add(this.panel2);
            this.Name = "OrderUserControl";
            this.Padding = new System.Windows.Forms.Padding(10);
            this.Size = new System.Drawing.Size(1005, 541);
            this.Load += new System.EventHandler(this.OrderUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.orderHeaderBindingSource)).EndInit();
            this.orderTabControl.ResumeLayout(false);
            this.voidTabPage.ResumeLayout(false);
            this.voidTabPage.PerformLayout();
            this.symptomsTabPage.ResumeLayout(false);
            this.serviceTabPage.ResumeLayout(false);
            this.stockTabPage.ResumeLayout(false);
            this.otherItemsTabPage.ResumeLayout(false);
            this.paymentsTabPage.ResumeLayout(false);
            this.allocationTabPage.ResumeLayout(false);
            this.allocationPanel.ResumeLayout(false);
            this.allocationPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.resourceScheduleBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.technicianBindingSource)).EndInit();
            this.attachmentsTabPage.ResumeLayout(false);
            this.documentHistoryTabPage.ResumeLayout(false);
            this.panel8.ResumeLayout(false);
            this.panel8.PerformLayout();
            this.panel10.ResumeLayout(false);
            this.contextMenuStrip1.ResumeLayout(false);
            this.menuStrip1.ResumeLayout(false);
            this.menuStrip1.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel5.ResumeLayout(false);
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            this.panel7.ResumeLayout(false);
            this.panel7.PerformLayout();
            this.panel6.ResumeLayout(false);
            this.panel6.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.arPanel.ResumeLayout(false);
            this.arPanel.PerformLayout();
            this.balancePanel.ResumeLayout(false);
            this.balancePanel.PerformLayout();
            this.orderHeaderPanel.ResumeLayout(false);
            this.orderHeaderPanel.PerformLayout();
            this.panel9.ResumeLayout(false);
            this.panel1.ResumeLayout(false);
            this.panel12.ResumeLayout(false);
            this.panel15.ResumeLayout(false);
            this.totalsPanel.ResumeLayout(false);
            this.totalsPanel.PerformLayout();
            this.panel13.ResumeLayout(false);
            this.panel13.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Panel orderHeaderPanel;
        private System.Windows.Forms.TextBox purchaseOrderNumberTextBox;
        private System.Windows.Forms.BindingSource orderHeaderBindingSource;
        private System.Windows.Forms.TextBox orderNumberTextBox;
        private System.Windows.Forms.Panel panel1;
        private CustomerLinkUserControl customerLinkUserControl1;
        private ServiceItemLinkUserControl serviceItemLinkUserControl1;
        private DottedLine dottedLine1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.TextBox notesTextBox;
        private System.Windows.Forms.CheckBox printNotesCheckBox;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.TextBox melriVioTextBox;
        private System.Windows.Forms.TabControl orderTabControl;
        private System.Windows.Forms.TabPage symptomsTabPage;
        private System.Windows.Forms.TabPage serviceTabPage;
        private System.Windows.Forms.Panel panel7;
        private DottedLine dottedLine3;
        private System.Windows.Forms.Panel panel8;
        private System.Windows.Forms.Panel panel10;
        private System.Windows.Forms.TabPage stockTabPage;
        private System.Windows.Forms.TabPage otherItemsTabPage;
        private System.Windows.Forms.TextBox subTotalTextBox;
        private System.Windows.Forms.TextBox totalServiceTextBox;
        private System.Windows.Forms.TextBox totalOtherTextBox;
        private System.Windows.Forms.TextBox totalOrderTextBox;
        private System.Windows.Forms.TextBox totalDiscountTextBox;
        private System.Windows.Forms.TextBox totalStockTextBox;
        private System.Windows.Forms.TextBox tax2TextBox;
        private System.Windows.Forms.TextBox tax1TextBox;
        private System.Windows.Forms.Label tax1Label;
        private System.Windows.Forms.Label tax2Label;
        private OrderDetailNeedAttentionUserControl orderDetailNeedAttentionUserControl1;
        private OrderDetailServiceLabourUserControl orderDetailServiceLabourUserControl1;
        private OrderDetailStockItemUserControl orderDetailStockItemUserControl1;
        private OrderDetailOtherItemUserControl orderDetailOtherItemUserControl1;
        private System.Windows.Forms.TextBox statusDescriptionTextBox;
        private System.Windows.Forms.TabPage paymentsTabPage;
        private CheckoutHistoryUserControl checkoutHistoryUserControl1;
        private System.Windows.Forms.Panel panel12;
        private System.Windows.Forms.Panel panel15;
        private System.Windows.Forms.Panel totalsPanel;
        private System.Windows.Forms.TextBox totalShopSuppliesTextBox;
        private System.Windows.Forms.Panel panel13;
        private System.Windows.Forms.CheckBox overrideShopSuppliesCheckBox;
        private System.Windows.Forms.TabPage voidTabPage;
        private System.Windows.Forms.TextBox voidNotesTextBox;
        private System.Windows.Forms.ListView listView1;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem openOrderToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem markResolvedToolStripMenuItem;
        private System.Windows.Forms.TextBox arTextBox;
        private System.Windows.Forms.Panel panel9;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Panel arPanel;
        private System.Windows.Forms.TabPage documentHistoryTabPage;
        private DocumentHistoryUserControl documentHistoryUserControl1;
        private System.Windows.Forms.BindingSource resourceScheduleBindingSource;
        private System.Windows.Forms.BindingSource technicianBindingSource;
        private System.Windows.Forms.TabPage allocationTabPage;
        private System.Windows.Forms.ComboBox resourceScheduleIdComboBox;
        private System.Windows.Forms.ComboBox technicianIdComboBox;
        private System.Windows.Forms.Panel allocationPanel;
        private System.Windows.Forms.TabPage attachmentsTabPage;
        private AttachmentListUserControl attachmentListUserControl1;
        private System.Windows.Forms.MenuStrip menuStrip1;
        private System.Windows.Forms.ToolStripMenuItem hiddenToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem voidToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem symptomsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem serviceToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem stockToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem otherToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem paymentsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem resourcesToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem attachmentsToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem historyToolStripMenuItem;
        private System.Windows.Forms.Panel balancePanel;
        private System.Windows.Forms.TextBox textBox1;
        private System.Windows.Forms.TextBox textBox2;
        private System.Windows.Forms.DateTimePicker documentDateDateTimePicker;
        private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;
    }
}
