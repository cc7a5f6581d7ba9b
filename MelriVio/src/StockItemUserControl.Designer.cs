namespace MelriVio
{
    partial class StockItemUserControl
    {
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.BindingSource stockItemBindingSource;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.CheckBox inactiveCheckBox;
        private System.Windows.Forms.TextBox customField5TextBox;
        private System.Windows.Forms.TextBox customField4TextBox;
        private System.Windows.Forms.TextBox customField3TextBox;
        private System.Windows.Forms.TextBox customField2TextBox;
        private System.Windows.Forms.TextBox customField1TextBox;
        private System.Windows.Forms.TextBox idTextBox;
        private LinkTextBox primarySupplierTextBox;
        private System.Windows.Forms.Button findPrimarySupplierButton;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.TextBox notesTextBox;
        private System.Windows.Forms.Button findSecondarySupplierButton;
        private LinkTextBox secondarySupplierTextBox;
        private System.Windows.Forms.TextBox nameTextBox;
        private System.Windows.Forms.TextBox internalCodeNumberTextBox;
        private System.Windows.Forms.TextBox supplierCodeNumberTextBox;
        private System.Windows.Forms.TextBox locationTextBox;
        private System.Windows.Forms.TextBox productSizeTextBox;
        private System.Windows.Forms.TextBox manufacturerTextBox;
        private System.Windows.Forms.TextBox sellingPrice4TextBox;
        private System.Windows.Forms.TextBox sellingPrice3TextBox;
        private System.Windows.Forms.TextBox sellingPrice2TextBox;
        private System.Windows.Forms.TextBox sellingPrice1TextBox;
        private System.Windows.Forms.TextBox ourCostTextBox;
        private System.Windows.Forms.ComboBox salesCategoryIdComboBox;
        private System.Windows.Forms.BindingSource salesCategoryBindingSource;
        private DottedLine dottedLine2;
        private DottedLine dottedLine3;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.Panel customFieldsPanel;
        private System.Windows.Forms.Label customField1Label;
        private System.Windows.Forms.Label customField2Label;
        private System.Windows.Forms.Label customField3Label;
        private System.Windows.Forms.Label customField4Label;
        private System.Windows.Forms.Label customField5Label;
        private DottedLabel dottedLabel1;
        private System.Windows.Forms.Panel panel7;
        private StockItemAdditionalFeesUserControl stockItemAdditionalFeesUserControl1;
        private DottedLine dottedLine4;
        private System.Windows.Forms.Panel panel8;
        private System.Windows.Forms.Panel panel10;
        private System.Windows.Forms.Panel panel9;
        private System.Windows.Forms.TextBox margin4TextBox;
        private System.Windows.Forms.TextBox margin1TextBox;
        private System.Windows.Forms.TextBox margin3TextBox;
        private System.Windows.Forms.TextBox margin2TextBox;
        private System.Windows.Forms.TextBox markup4TextBox;
        private System.Windows.Forms.TextBox markup1TextBox;
        private System.Windows.Forms.TextBox markup3TextBox;
        private System.Windows.Forms.TextBox markup2TextBox;
        private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;
        private System.Windows.Forms.ComboBox stockCategoryComboBox;
        private System.Windows.Forms.BindingSource stockCategoryBindingSource;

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
            this.customField1Label = new System.Windows.Forms.Label();
            this.customField2Label = new System.Windows.Forms.Label();
            this.customField3Label = new System.Windows.Forms.Label();
            this.customField4Label = new System.Windows.Forms.Label();
            this.customField5Label = new System.Windows.Forms.Label();
            this.stockItemBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel6 = new System.Windows.Forms.Panel();
            this.panel9 = new System.Windows.Forms.Panel();
            this.panel10 = new System.Windows.Forms.Panel();
            this.notesTextBox = new System.Windows.Forms.TextBox();
            this.dottedLabel1 = new DottedLabel();
            this.stockItemAdditionalFeesUserControl1 = new StockItemAdditionalFeesUserControl();
            this.panel5 = new System.Windows.Forms.Panel();
            this.findSecondarySupplierButton = new System.Windows.Forms.Button();
            this.secondarySupplierTextBox = new LinkTextBox();
            this.findPrimarySupplierButton = new System.Windows.Forms.Button();
            this.primarySupplierTextBox = new LinkTextBox();
            this.dottedLine2 = new DottedLine();
            this.panel4 = new System.Windows.Forms.Panel();
            this.productSizeTextBox = new System.Windows.Forms.TextBox();
            this.manufacturerTextBox = new System.Windows.Forms.TextBox();
            this.locationTextBox = new System.Windows.Forms.TextBox();
            this.dottedLine3 = new DottedLine();
            this.customFieldsPanel = new System.Windows.Forms.Panel();
            this.customField5TextBox = new System.Windows.Forms.TextBox();
            this.customField1TextBox = new System.Windows.Forms.TextBox();
            this.customField2TextBox = new System.Windows.Forms.TextBox();
            this.customField4TextBox = new System.Windows.Forms.TextBox();
            this.customField3TextBox = new System.Windows.Forms.TextBox();
            this.panel2 = new System.Windows.Forms.Panel();
            this.margin4TextBox = new System.Windows.Forms.TextBox();
            this.margin1TextBox = new System.Windows.Forms.TextBox();
            this.margin3TextBox = new System.Windows.Forms.TextBox();
            this.margin2TextBox = new System.Windows.Forms.TextBox();
            this.markup4TextBox = new System.Windows.Forms.TextBox();
            this.markup1TextBox = new System.Windows.Forms.TextBox();
            this.markup3TextBox = new System.Windows.Forms.TextBox();
            this.markup2TextBox = new System.Windows.Forms.TextBox();
            this.ourCostTextBox = new System.Windows.Forms.TextBox();
            this.sellingPrice4TextBox = new System.Windows.Forms.TextBox();
            this.salesCategoryIdComboBox = new System.Windows.Forms.ComboBox();
            this.salesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.sellingPrice1TextBox = new System.Windows.Forms.TextBox();
            this.sellingPrice3TextBox = new System.Windows.Forms.TextBox();
            this.sellingPrice2TextBox = new System.Windows.Forms.TextBox();
            this.panel3 = new System.Windows.Forms.Panel();
            this.idTextBox = new System.Windows.Forms.TextBox();
            this.inactiveCheckBox = new System.Windows.Forms.CheckBox();
            this.supplierCodeNumberTextBox = new System.Windows.Forms.TextBox();
            this.internalCodeNumberTextBox = new System.Windows.Forms.TextBox();
            this.nameTextBox = new System.Windows.Forms.TextBox();
            this.panel7 = new System.Windows.Forms.Panel();
            this.dottedLine4 = new DottedLine();
            this.panel8 = new System.Windows.Forms.Panel();
            this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
            this.stockCategoryComboBox = new System.Windows.Forms.ComboBox();
            this.stockCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            System.Windows.Forms.Label primarySupplierIdLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label1 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label nameLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label internalCodeNumberLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label supplierCodeNumberLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label locationLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label manufacturerLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label productSizeLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label ourCostLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label sellingPrice1Label = new System.Windows.Forms.Label();
            System.Windows.Forms.Label sellingPrice2Label = new System.Windows.Forms.Label();
            System.Windows.Forms.Label sellingPrice3Label = new System.Windows.Forms.Label();
            System.Windows.Forms.Label sellingPrice4Label = new System.Windows.Forms.Label();
            System.Windows.Forms.Label salesCategoryIdLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label2 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label3 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label4 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.stockItemBindingSource)).BeginInit();
            this.panel1.SuspendLayout();
            this.panel6.SuspendLayout();
            this.panel9.SuspendLayout();
            this.panel10.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel4.SuspendLayout();
            this.customFieldsPanel.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.salesCategoryBindingSource)).BeginInit();
            this.panel3.SuspendLayout();
            this.panel7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.stockCategoryBindingSource)).BeginInit();
            this.SuspendLayout();
            // 
            // primarySupplierIdLabel
            // 
            primarySupplierIdLabel.AutoSize = true;
            primarySupplierIdLabel.Location = new System.Drawing.Point(3, 9);
            primarySupplierIdLabel.Name = "primarySupplierIdLabel";
            primarySupplierIdLabel.Size = new System.Drawing.Size(93, 13);
            primarySupplierIdLabel.TabIndex = 0;
            primarySupplierIdLabel.Text = "Primary Supplier:";
            // 
            // label1
            // 
            label1.AutoSize = true;
            label1.Location = new System.Drawing.Point(3, 35);
            label1.Name = "label1";
            label1.Size = new System.Drawing.Size(109, 13);
            label1.TabIndex = 3;
            label1.Text = "Secondary Supplier:";
            // 
            // nameLabel
            // 
            nameLabel.AutoSize = true;
            nameLabel.Location = new System.Drawing.Point(3, 9);
            nameLabel.Name = "nameLabel";
            nameLabel.Size = new System.Drawing.Size(39, 13);
            nameLabel.TabIndex = 0;
            nameLabel.Text = "Name:";
            // 
            // internalCodeNumberLabel
            // 
            internalCodeNumberLabel.AutoSize = true;
            internalCodeNumberLabel.Location = new System.Drawing.Point(3, 61);
            internalCodeNumberLabel.Name = "internalCodeNumberLabel";
            internalCodeNumberLabel.Size = new System.Drawing.Size(90, 13);
            internalCodeNumberLabel.TabIndex = 5;
            internalCodeNumberLabel.Text = "Internal Code #:";
            // 
            // supplierCodeNumberLabel
            // 
            supplierCodeNumberLabel.AutoSize = true;
            supplierCodeNumberLabel.Location = new System.Drawing.Point(3, 35);
            supplierCodeNumberLabel.Name = "supplierCodeNumberLabel";
            supplierCodeNumberLabel.Size = new System.Drawing.Size(93, 13);
            supplierCodeNumberLabel.TabIndex = 3;
            supplierCodeNumberLabel.Text = "Supplier Code #:";
            // 
            // locationLabel
            // 
            locationLabel.AutoSize = true;
            locationLabel.Location = new System.Drawing.Point(3, 9);
            locationLabel.Name = "locationLabel";
            locationLabel.Size = new System.Drawing.Size(54, 13);
            locationLabel.TabIndex = 0;
            locationLabel.Text = "Location:";
            // 
            // manufacturerLabel
            // 
            manufacturerLabel.AutoSize = true;
            manufacturerLabel.Location = new System.Drawing.Point(3, 35);
            manufacturerLabel.Name = "manufacturerLabel";
            manufacturerLabel.Size = new System.Drawing.Size(80, 13);
            manufacturerLabel.TabIndex = 4;
            manufacturerLabel.Text = "Manufacturer:";
            // 
            // productSizeLabel
            // 
            productSizeLabel.AutoSize = true;
            productSizeLabel.Location = new System.Drawing.Point(360, 9);
            productSizeLabel.Name = "productSizeLabel";
            productSizeLabel.Size = new System.Drawing.Size(73, 13);
            productSizeLabel.TabIndex = 2;
            productSizeLabel.Text = "Product Size:";
            // 
            // ourCostLabel
            // 
            ourCostLabel.AutoSize = true;
            ourCostLabel.Location = new System.Drawing.Point(3, 35);
            ourCostLabel.Name = "ourCostLabel";
            ourCostLabel.Size = new System.Drawing.Size(56, 13);
            ourCostLabel.TabIndex = 2;
            ourCostLabel.Text = "Our Cost:";
            // 
            // sellingPrice1Label
            // 
            sellingPrice1Label.AutoSize = true;
            sellingPrice1Label.Location = new System.Drawing.Point(3, 61);
            sellingPrice1Label.Name = "sellingPrice1Label";
            sellingPrice1Label.Size = new System.Drawing.Size(81, 13);
            sellingPrice1Label.TabIndex = 6;
            sellingPrice1Label.Text = "Selling Price 1:";
            // 
            // sellingPrice2Label
            // 
            sellingPrice2Label.AutoSize = true;
            sellingPrice2Label.Location = new System.Drawing.Point(3, 88);
            sellingPrice2Label.Name = "sellingPrice2Label";
            sellingPrice2Label.Size = new System.Drawing.Size(81, 13);
            sellingPrice2Label.TabIndex = 10;
            sellingPrice2Label.Text = "Selling Price 2:";
            // 
            // sellingPrice3Label
            // 
            sellingPrice3Label.AutoSize = true;
            sellingPrice3Label.Location = new System.Drawing.Point(3, 114);
            sellingPrice3Label.Name = "sellingPrice3Label";
            sellingPrice3Label.Size = new System.Drawing.Size(81, 13);
            sellingPrice3Label.TabIndex = 14;
            sellingPrice3Label.Text = "Selling Price 3:";
            // 
            // sellingPrice4Label
            // 
            sellingPrice4Label.AutoSize = true;
            sellingPrice4Label.Location = new System.Drawing.Point(3, 140);
            sellingPrice4Label.Name = "sellingPrice4Label";
            sellingPrice4Label.Size = new System.Drawing.Size(81, 13);
            sellingPrice4Label.TabIndex = 18;
            sellingPrice4Label.Text = "Selling Price 4:";
            // 
            // salesCategoryIdLabel
            // 
            salesCategoryIdLabel.AutoSize = true;
            salesCategoryIdLabel.Location = new System.Drawing.Point(3, 9);
            salesCategoryIdLabel.Name = "salesCategoryIdLabel";
            salesCategoryIdLabel.Size = new System.Drawing.Size(85, 13);
            salesCategoryIdLabel.TabIndex = 0;
            salesCategoryIdLabel.Text = "Sales Category:";
            // 
            // label2
            // 
            label2.AutoSize = true;
            label2.Location = new System.Drawing.Point(201, 35);
            label2.Name = "label2";
            label2.Size = new System.Drawing.Size(56, 13);
            label2.TabIndex = 4;
            label2.Text = "Markup%";
            // 
            // label3
            // 
            label3.AutoSize = true;
            label3.Location = new System.Drawing.Point(261, 35);
            label3.Name = "label3";
            label3.Size = new System.Drawing.Size(53, 13);
            label3.TabIndex = 5;
            label3.Text = "Margin%";
            // 
            // customField1Label
            // 
            this.customField1Label.AutoSize = true;
            this.customField1Label.Location = new System.Drawing.Point(3, 9);
            this.customField1Label.Name = "customField1Label";
            this.customField1Label.Size = new System.Drawing.Size(86, 13);
            this.customField1Label.TabIndex = 0;
            this.customField1Label.Text = "Custom Field 1:";
            // 
            // customField2Label
            // 
            this.customField2Label.AutoSize = true;
            this.customField2Label.Location = new System.Drawing.Point(3, 35);
            this.customField2Label.Name = "customField2Label";
            this.customField2Label.Size = new System.Drawing.Size(86, 13);
            this.customField2Label.TabIndex = 2;
            this.customField2Label.Text = "Custom Field 2:";
            // 
            // customField3Label
            // 
            this.customField3Label.AutoSize = true;
            this.customField3Label.Location = new System.Drawing.Point(3, 61);
            this.customField3Label.Name = "customField3Label";
            this.customField3Label.Size = new System.Drawing.Size(86, 13);
            this.customField3Label.TabIndex = 4;
            this.customField3Label.Text = "Custom Field 3:";
            // 
            // customField4Label
            // 
            this.customField4Label.AutoSize = true;
            this.customField4Label.Location = new System.Drawing.Point(3, 87);
            this.customField4Label.Name = "customField4Label";
            this.customField4Label.Size = new System.Drawing.Size(86, 13);
            this.customField4Label.TabIndex = 6;
            this.customField4Label.Text = "Custom Field 4:";
            // 
            // customField5Label
            // 
            this.customField5Label.AutoSize = true;
            this.customField5Label.Location = new System.Drawing.Point(3, 113);
            this.customField5Label.Name = "customField5Label";
            this.customField5Label.Size = new System.Drawing.Size(86, 13);
            this.customField5Label.TabIndex = 8;
            this.customField5Label.Text = "Custom Field 5:";
            // 
            // stockItemBindingSource
            // 
            this.stockItemBindingSource.DataSource = typeof(MelriVio.Data.StockItem);
            this.stockItemBindingSource.DataSourceChanged += new System.EventHandler(this.stockItemBindingSource_DataSourceChanged);
            this.stockItemBindingSource.CurrentItemChanged += new System.EventHandler(this.stockItemBindingSource_CurrentItemChanged);
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.panel6);
            this.panel1.Controls.Add(this.panel5);
            this.panel1.Controls.Add(this.dottedLine2);
            this.panel1.Controls.Add(this.panel4);
            this.panel1.Controls.Add(this.dottedLine3);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(10, 125);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(582, 451);
            this.panel1.TabIndex = 1;
            // 
            // panel6
            // 
            this.panel6.Controls.Add(this.panel9);
            this.panel6.Controls.Add(this.stockItemAdditionalFeesUserControl1);
            this.panel6.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel6.Location = new System.Drawing.Point(0, 136);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(582, 315);
            this.panel6.TabIndex = 9;
            // 
            // panel9
            // 
            this.panel9.Controls.Add(this.panel10);
            this.panel9.Controls.Add(this.dottedLabel1);
            this.panel9.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel9.Location = new System.Drawing.Point(217, 0);
            this.panel9.Name = "panel9";
            this.panel9.Size = new System.Drawing.Size(365, 315);
            this.panel9.TabIndex = 9;
            // 
            // panel10
            // 
            this.panel10.Controls.Add(this.notesTextBox);
            this.panel10.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel10.Location = new System.Drawing.Point(0, 20);
            this.panel10.Name = "panel10";
            this.panel10.Padding = new System.Windows.Forms.Padding(6, 0, 3, 0);
            this.panel10.Size = new System.Drawing.Size(365, 295);
            this.panel10.TabIndex = 1;
            // 
            // notesTextBox
            // 
            this.notesTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Notes", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.notesTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.notesTextBox.Location = new System.Drawing.Point(6, 0);
            this.notesTextBox.Multiline = true;
            this.notesTextBox.Name = "notesTextBox";
            this.notesTextBox.Size = new System.Drawing.Size(356, 295);
            this.notesTextBox.TabIndex = 0;
            // 
            // dottedLabel1
            // 
            this.dottedLabel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLabel1.Location = new System.Drawing.Point(0, 0);
            this.dottedLabel1.Name = "dottedLabel1";
            this.dottedLabel1.Size = new System.Drawing.Size(365, 20);
            this.dottedLabel1.TabIndex = 0;
            this.dottedLabel1.TabStop = false;
            this.dottedLabel1.Text = "Notes";
            // 
            // stockItemAdditionalFeesUserControl1
            // 
            this.stockItemAdditionalFeesUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.stockItemAdditionalFeesUserControl1.Dock = System.Windows.Forms.DockStyle.Left;
            this.stockItemAdditionalFeesUserControl1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.stockItemAdditionalFeesUserControl1.Location = new System.Drawing.Point(0, 0);
            this.stockItemAdditionalFeesUserControl1.Name = "stockItemAdditionalFeesUserControl1";
            this.stockItemAdditionalFeesUserControl1.Size = new System.Drawing.Size(217, 315);
            this.stockItemAdditionalFeesUserControl1.TabIndex = 1;
            // 
            // panel5
            // 
            this.panel5.Controls.Add(this.findSecondarySupplierButton);
            this.panel5.Controls.Add(label1);
            this.panel5.Controls.Add(this.secondarySupplierTextBox);
            this.panel5.Controls.Add(this.findPrimarySupplierButton);
            this.panel5.Controls.Add(primarySupplierIdLabel);
            this.panel5.Controls.Add(this.primarySupplierTextBox);
            this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel5.Location = new System.Drawing.Point(0, 72);
            this.panel5.Name = "panel5";
            this.panel5.Size = new System.Drawing.Size(582, 64);
            this.panel5.TabIndex = 3;
            this.panel5.TabStop = true;
            // 
            // findSecondarySupplierButton
            // 
            this.findSecondarySupplierButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.findSecondarySupplierButton.FlatAppearance.BorderSize = 0;
            this.findSecondarySupplierButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(255, 216, 107);
            this.findSecondarySupplierButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.findSecondarySupplierButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.findSecondarySupplierButton.Image = MelriVio.Properties.Resources.FindHS;
            this.findSecondarySupplierButton.Location = new System.Drawing.Point(553, 30);
            this.findSecondarySupplierButton.Name = "findSecondarySupplierButton";
            this.findSecondarySupplierButton.Size = new System.Drawing.Size(23, 23);
            this.findSecondarySupplierButton.TabIndex = 5;
            this.findSecondarySupplierButton.UseVisualStyleBackColor = true;
            this.findSecondarySupplierButton.Click += new System.EventHandler(this.findSecondarySupplierButton_Click);
            // 
            // secondarySupplierTextBox
            // 
            this.secondarySupplierTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.secondarySupplierTextBox.BackColor = System.Drawing.SystemColors.Window;
            this.secondarySupplierTextBox.Cursor = System.Windows.Forms.Cursors.Default;
            this.secondarySupplierTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Supplier1.Name", true));
            this.secondarySupplierTextBox.Location = new System.Drawing.Point(118, 32);
            this.secondarySupplierTextBox.Name = "secondarySupplierTextBox";
            this.secondarySupplierTextBox.ReadOnly = true;
            this.secondarySupplierTextBox.Size = new System.Drawing.Size(429, 22);
            this.secondarySupplierTextBox.TabIndex = 4;
            this.secondarySupplierTextBox.Click += new System.EventHandler(this.secondarySupplierTextBox_Click);
            // 
            // findPrimarySupplierButton
            // 
            this.findPrimarySupplierButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.findPrimarySupplierButton.FlatAppearance.BorderSize = 0;
            this.findPrimarySupplierButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(255, 216, 107);
            this.findPrimarySupplierButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.findPrimarySupplierButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.findPrimarySupplierButton.Image = MelriVio.Properties.Resources.FindHS;
            this.findPrimarySupplierButton.Location = new System.Drawing.Point(553, 4);
            this.findPrimarySupplierButton.Name = "findPrimarySupplierButton";
            this.findPrimarySupplierButton.Size = new System.Drawing.Size(23, 23);
            this.findPrimarySupplierButton.TabIndex = 2;
            this.findPrimarySupplierButton.UseVisualStyleBackColor = true;
            this.findPrimarySupplierButton.Click += new System.EventHandler(this.findPrimarySupplierButton_Click);
            // 
            // primarySupplierTextBox
            // 
            this.primarySupplierTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.primarySupplierTextBox.BackColor = System.Drawing.SystemColors.Window;
            this.primarySupplierTextBox.Cursor = System.Windows.Forms.Cursors.Default;
            this.primarySupplierTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Supplier.Name", true));
            this.primarySupplierTextBox.Location = new System.Drawing.Point(118, 6);
            this.primarySupplierTextBox.Name = "primarySupplierTextBox";
            this.primarySupplierTextBox.ReadOnly = true;
            this.primarySupplierTextBox.Size = new System.Drawing.Size(429, 22);
            this.primarySupplierTextBox.TabIndex = 1;
            this.primarySupplierTextBox.Click += new System.EventHandler(this.primarySupplierTextBox_Click);
            // 
            // dottedLine2
            // 
            this.dottedLine2.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine2.Location = new System.Drawing.Point(0, 65);
            this.dottedLine2.Name = "dottedLine2";
            this.dottedLine2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine2.Size = new System.Drawing.Size(582, 7);
            this.dottedLine2.TabIndex = 2;
            this.dottedLine2.TabStop = false;
            this.dottedLine2.Text = "dottedLine2";
            // 
            // panel4
            // 
            this.panel4.Controls.Add(productSizeLabel);
            this.panel4.Controls.Add(this.productSizeTextBox);
            this.panel4.Controls.Add(manufacturerLabel);
            this.panel4.Controls.Add(this.manufacturerTextBox);
            this.panel4.Controls.Add(locationLabel);
            this.panel4.Controls.Add(this.locationTextBox);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel4.Location = new System.Drawing.Point(0, 7);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(582, 58);
            this.panel4.TabIndex = 1;
            // 
            // productSizeTextBox
            // 
            this.productSizeTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.productSizeTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.productSizeTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.productSizeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "ProductSize", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.productSizeTextBox.Location = new System.Drawing.Point(439, 6);
            this.productSizeTextBox.Name = "productSizeTextBox";
            this.productSizeTextBox.Size = new System.Drawing.Size(137, 22);
            this.productSizeTextBox.TabIndex = 3;
            // 
            // manufacturerTextBox
            // 
            this.manufacturerTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.manufacturerTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.manufacturerTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.manufacturerTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Manufacturer", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.manufacturerTextBox.Location = new System.Drawing.Point(118, 32);
            this.manufacturerTextBox.Name = "manufacturerTextBox";
            this.manufacturerTextBox.Size = new System.Drawing.Size(458, 22);
            this.manufacturerTextBox.TabIndex = 5;
            // 
            // locationTextBox
            // 
            this.locationTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.locationTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.locationTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Location", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.locationTextBox.Location = new System.Drawing.Point(118, 6);
            this.locationTextBox.Name = "locationTextBox";
            this.locationTextBox.Size = new System.Drawing.Size(236, 22);
            this.locationTextBox.TabIndex = 1;
            // 
            // dottedLine3
            // 
            this.dottedLine3.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine3.Location = new System.Drawing.Point(0, 0);
            this.dottedLine3.Name = "dottedLine3";
            this.dottedLine3.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine3.Size = new System.Drawing.Size(582, 7);
            this.dottedLine3.TabIndex = 0;
            this.dottedLine3.TabStop = false;
            this.dottedLine3.Text = "dottedLine3";
            // 
            // customFieldsPanel
            // 
            this.customFieldsPanel.Controls.Add(this.customField5Label);
            this.customFieldsPanel.Controls.Add(this.customField1Label);
            this.customFieldsPanel.Controls.Add(this.customField5TextBox);
            this.customFieldsPanel.Controls.Add(this.customField1TextBox);
            this.customFieldsPanel.Controls.Add(this.customField4Label);
            this.customFieldsPanel.Controls.Add(this.customField2TextBox);
            this.customFieldsPanel.Controls.Add(this.customField4TextBox);
            this.customFieldsPanel.Controls.Add(this.customField2Label);
            this.customFieldsPanel.Controls.Add(this.customField3Label);
            this.customFieldsPanel.Controls.Add(this.customField3TextBox);
            this.customFieldsPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.customFieldsPanel.Location = new System.Drawing.Point(0, 174);
            this.customFieldsPanel.Name = "customFieldsPanel";
            this.customFieldsPanel.Size = new System.Drawing.Size(321, 277);
            this.customFieldsPanel.TabIndex = 1;
            // 
            // customField5TextBox
            // 
            this.customField5TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.customField5TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "CustomField5", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField5TextBox.Location = new System.Drawing.Point(111, 110);
            this.customField5TextBox.Name = "customField5TextBox";
            this.customField5TextBox.Size = new System.Drawing.Size(204, 22);
            this.customField5TextBox.TabIndex = 9;
            // 
            // customField1TextBox
            // 
            this.customField1TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.customField1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "CustomField1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField1TextBox.Location = new System.Drawing.Point(111, 6);
            this.customField1TextBox.Name = "customField1TextBox";
            this.customField1TextBox.Size = new System.Drawing.Size(204, 22);
            this.customField1TextBox.TabIndex = 1;
            // 
            // customField2TextBox
            // 
            this.customField2TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.customField2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "CustomField2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField2TextBox.Location = new System.Drawing.Point(111, 32);
            this.customField2TextBox.Name = "customField2TextBox";
            this.customField2TextBox.Size = new System.Drawing.Size(204, 22);
            this.customField2TextBox.TabIndex = 3;
            // 
            // customField4TextBox
            // 
            this.customField4TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.customField4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "CustomField4", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField4TextBox.Location = new System.Drawing.Point(111, 84);
            this.customField4TextBox.Name = "customField4TextBox";
            this.customField4TextBox.Size = new System.Drawing.Size(204, 22);
            this.customField4TextBox.TabIndex = 7;
            // 
            // customField3TextBox
            // 
            this.customField3TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.customField3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "CustomField3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField3TextBox.Location = new System.Drawing.Point(111, 58);
            this.customField3TextBox.Name = "customField3TextBox";
            this.customField3TextBox.Size = new System.Drawing.Size(204, 22);
            this.customField3TextBox.TabIndex = 5;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(label3);
            this.panel2.Controls.Add(this.margin4TextBox);
            this.panel2.Controls.Add(this.margin1TextBox);
            this.panel2.Controls.Add(this.margin3TextBox);
            this.panel2.Controls.Add(this.margin2TextBox);
            this.panel2.Controls.Add(label2);
            this.panel2.Controls.Add(this.markup4TextBox);
            this.panel2.Controls.Add(this.markup1TextBox);
            this.panel2.Controls.Add(this.markup3TextBox);
            this.panel2.Controls.Add(this.markup2TextBox);
            this.panel2.Controls.Add(salesCategoryIdLabel);
            this.panel2.Controls.Add(ourCostLabel);
            this.panel2.Controls.Add(sellingPrice4Label);
            this.panel2.Controls.Add(this.ourCostTextBox);
            this.panel2.Controls.Add(this.sellingPrice4TextBox);
            this.panel2.Controls.Add(this.salesCategoryIdComboBox);
            this.panel2.Controls.Add(sellingPrice3Label);
            this.panel2.Controls.Add(this.sellingPrice1TextBox);
            this.panel2.Controls.Add(this.sellingPrice3TextBox);
            this.panel2.Controls.Add(sellingPrice1Label);
            this.panel2.Controls.Add(sellingPrice2Label);
            this.panel2.Controls.Add(this.sellingPrice2TextBox);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(0, 7);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(321, 167);
            this.panel2.TabIndex = 0;
            // 
            // margin4TextBox
            // 
            this.margin4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice4Margin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.margin4TextBox.Location = new System.Drawing.Point(261, 137);
            this.margin4TextBox.Name = "margin4TextBox";
            this.margin4TextBox.Size = new System.Drawing.Size(54, 22);
            this.margin4TextBox.TabIndex = 21;
            this.margin4TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // margin1TextBox
            // 
            this.margin1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice1Margin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.margin1TextBox.Location = new System.Drawing.Point(261, 58);
            this.margin1TextBox.Name = "margin1TextBox";
            this.margin1TextBox.Size = new System.Drawing.Size(54, 22);
            this.margin1TextBox.TabIndex = 9;
            this.margin1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // margin3TextBox
            // 
            this.margin3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice3Margin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.margin3TextBox.Location = new System.Drawing.Point(261, 111);
            this.margin3TextBox.Name = "margin3TextBox";
            this.margin3TextBox.Size = new System.Drawing.Size(54, 22);
            this.margin3TextBox.TabIndex = 17;
            this.margin3TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // margin2TextBox
            // 
            this.margin2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice2Margin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.margin2TextBox.Location = new System.Drawing.Point(261, 85);
            this.margin2TextBox.Name = "margin2TextBox";
            this.margin2TextBox.Size = new System.Drawing.Size(54, 22);
            this.margin2TextBox.TabIndex = 13;
            this.margin2TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // markup4TextBox
            // 
            this.markup4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice4Markup", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.markup4TextBox.Location = new System.Drawing.Point(201, 137);
            this.markup4TextBox.Name = "markup4TextBox";
            this.markup4TextBox.Size = new System.Drawing.Size(54, 22);
            this.markup4TextBox.TabIndex = 20;
            this.markup4TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // markup1TextBox
            // 
            this.markup1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice1Markup", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.markup1TextBox.Location = new System.Drawing.Point(201, 58);
            this.markup1TextBox.Name = "markup1TextBox";
            this.markup1TextBox.Size = new System.Drawing.Size(54, 22);
            this.markup1TextBox.TabIndex = 8;
            this.markup1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // markup3TextBox
            // 
            this.markup3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice3Markup", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.markup3TextBox.Location = new System.Drawing.Point(201, 111);
            this.markup3TextBox.Name = "markup3TextBox";
            this.markup3TextBox.Size = new System.Drawing.Size(54, 22);
            this.markup3TextBox.TabIndex = 16;
            this.markup3TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // markup2TextBox
            // 
            this.markup2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice2Markup", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.markup2TextBox.Location = new System.Drawing.Point(201, 85);
            this.markup2TextBox.Name = "markup2TextBox";
            this.markup2TextBox.Size = new System.Drawing.Size(54, 22);
            this.markup2TextBox.TabIndex = 12;
            this.markup2TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // ourCostTextBox
            // 
            this.ourCostTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "OurCost", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.ourCostTextBox.Location = new System.Drawing.Point(111, 32);
            this.ourCostTextBox.Name = "ourCostTextBox";
            this.ourCostTextBox.Size = new System.Drawing.Size(84, 22);
            this.ourCostTextBox.TabIndex = 3;
            this.ourCostTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // sellingPrice4TextBox
            // 
            this.sellingPrice4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice4", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.sellingPrice4TextBox.Location = new System.Drawing.Point(111, 137);
            this.sellingPrice4TextBox.Name = "sellingPrice4TextBox";
            this.sellingPrice4TextBox.Size = new System.Drawing.Size(84, 22);
            this.sellingPrice4TextBox.TabIndex = 19;
            this.sellingPrice4TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // salesCategoryIdComboBox
            // 
            this.salesCategoryIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.stockItemBindingSource, "SalesCategory", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.salesCategoryIdComboBox.DataSource = this.salesCategoryBindingSource;
            this.salesCategoryIdComboBox.DisplayMember = "Name";
            this.salesCategoryIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.salesCategoryIdComboBox.FormattingEnabled = true;
            this.salesCategoryIdComboBox.Location = new System.Drawing.Point(111, 6);
            this.salesCategoryIdComboBox.Name = "salesCategoryIdComboBox";
            this.salesCategoryIdComboBox.Size = new System.Drawing.Size(204, 21);
            this.salesCategoryIdComboBox.TabIndex = 1;
            this.salesCategoryIdComboBox.ValueMember = "Id";
            // 
            // salesCategoryBindingSource
            // 
            this.salesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
            // 
            // sellingPrice1TextBox
            // 
            this.sellingPrice1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.sellingPrice1TextBox.Location = new System.Drawing.Point(111, 58);
            this.sellingPrice1TextBox.Name = "sellingPrice1TextBox";
            this.sellingPrice1TextBox.Size = new System.Drawing.Size(84, 22);
            this.sellingPrice1TextBox.TabIndex = 7;
            this.sellingPrice1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // sellingPrice3TextBox
            // 
            this.sellingPrice3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.sellingPrice3TextBox.Location = new System.Drawing.Point(111, 111);
            this.sellingPrice3TextBox.Name = "sellingPrice3TextBox";
            this.sellingPrice3TextBox.Size = new System.Drawing.Size(84, 22);
            this.sellingPrice3TextBox.TabIndex = 15;
            this.sellingPrice3TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // sellingPrice2TextBox
            // 
            this.sellingPrice2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SellingPrice2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.sellingPrice2TextBox.Location = new System.Drawing.Point(111, 85);
            this.sellingPrice2TextBox.Name = "sellingPrice2TextBox";
            this.sellingPrice2TextBox.Size = new System.Drawing.Size(84, 22);
            this.sellingPrice2TextBox.TabIndex = 11;
            this.sellingPrice2TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // panel3
            // 
            this.panel3.AutoScroll = true;
            this.panel3.Controls.Add(label4);
            this.panel3.Controls.Add(this.idTextBox);
            this.panel3.Controls.Add(this.stockCategoryComboBox);
            this.panel3.Controls.Add(this.inactiveCheckBox);
            this.panel3.Controls.Add(supplierCodeNumberLabel);
            this.panel3.Controls.Add(this.supplierCodeNumberTextBox);
            this.panel3.Controls.Add(internalCodeNumberLabel);
            this.panel3.Controls.Add(this.internalCodeNumberTextBox);
            this.panel3.Controls.Add(nameLabel);
            this.panel3.Controls.Add(this.nameTextBox);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(10, 10);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(913, 115);
            this.panel3.TabIndex = 0;
            // 
            // idTextBox
            // 
            this.idTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.idTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Id", true));
            this.idTextBox.Location = new System.Drawing.Point(845, 6);
            this.idTextBox.Name = "idTextBox";
            this.idTextBox.ReadOnly = true;
            this.idTextBox.Size = new System.Drawing.Size(64, 22);
            this.idTextBox.TabIndex = 9;
            this.idTextBox.TabStop = false;
            this.idTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // inactiveCheckBox
            // 
            this.inactiveCheckBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.inactiveCheckBox.AutoSize = true;
            this.inactiveCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.stockItemBindingSource, "Inactive", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.inactiveCheckBox.Location = new System.Drawing.Point(844, 34);
            this.inactiveCheckBox.Name = "inactiveCheckBox";
            this.inactiveCheckBox.Size = new System.Drawing.Size(65, 17);
            this.inactiveCheckBox.TabIndex = 9;
            this.inactiveCheckBox.TabStop = false;
            this.inactiveCheckBox.Text = "Inactive";
            this.inactiveCheckBox.UseVisualStyleBackColor = true;
            // 
            // supplierCodeNumberTextBox
            // 
            this.supplierCodeNumberTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.supplierCodeNumberTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "SupplierCodeNumber", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.supplierCodeNumberTextBox.Location = new System.Drawing.Point(118, 32);
            this.supplierCodeNumberTextBox.Name = "supplierCodeNumberTextBox";
            this.supplierCodeNumberTextBox.Size = new System.Drawing.Size(721, 22);
            this.supplierCodeNumberTextBox.TabIndex = 4;
            this.supplierCodeNumberTextBox.Validated += new System.EventHandler(this.supplierCodeNumberTextBox_Validated);
            // 
            // internalCodeNumberTextBox
            // 
            this.internalCodeNumberTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.internalCodeNumberTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "InternalCodeNumber", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.internalCodeNumberTextBox.Location = new System.Drawing.Point(118, 58);
            this.internalCodeNumberTextBox.Name = "internalCodeNumberTextBox";
            this.internalCodeNumberTextBox.Size = new System.Drawing.Size(721, 22);
            this.internalCodeNumberTextBox.TabIndex = 6;
            // 
            // nameTextBox
            // 
            this.nameTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.nameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.stockItemBindingSource, "Name", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.nameTextBox.Location = new System.Drawing.Point(118, 6);
            this.nameTextBox.Name = "nameTextBox";
            this.nameTextBox.Size = new System.Drawing.Size(721, 22);
            this.nameTextBox.TabIndex = 1;
            // 
            // panel7
            // 
            this.panel7.Controls.Add(this.customFieldsPanel);
            this.panel7.Controls.Add(this.panel2);
            this.panel7.Controls.Add(this.dottedLine4);
            this.panel7.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel7.Location = new System.Drawing.Point(602, 125);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(321, 451);
            this.panel7.TabIndex = 10;
            // 
            // dottedLine4
            // 
            this.dottedLine4.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLine4.Location = new System.Drawing.Point(0, 0);
            this.dottedLine4.Name = "dottedLine4";
            this.dottedLine4.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine4.Size = new System.Drawing.Size(321, 7);
            this.dottedLine4.TabIndex = 1;
            this.dottedLine4.TabStop = false;
            this.dottedLine4.Text = "dottedLine4";
            // 
            // panel8
            // 
            this.panel8.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel8.Location = new System.Drawing.Point(592, 125);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(10, 451);
            this.panel8.TabIndex = 2;
            // 
            // nHunspellTextBoxExtender1
            // 
            this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
            this.nHunspellTextBoxExtender1.NumberofSuggestions = NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers.Five;
            this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
            this.nHunspellTextBoxExtender1.SpellAsYouType = true;
            // 
            // label4
            // 
            label4.AutoSize = true;
            label4.Location = new System.Drawing.Point(3, 89);
            label4.Name = "label4";
            label4.Size = new System.Drawing.Size(56, 13);
            label4.TabIndex = 7;
            label4.Text = "Category:";
            // 
            // stockCategoryComboBox
            // 
            this.stockCategoryComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.stockItemBindingSource, "StockCategory", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.stockCategoryComboBox.DataSource = this.stockCategoryBindingSource;
            this.stockCategoryComboBox.DisplayMember = "FriendlyName";
            this.stockCategoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.stockCategoryComboBox.FormattingEnabled = true;
            this.stockCategoryComboBox.Location = new System.Drawing.Point(118, 86);
            this.stockCategoryComboBox.Name = "stockCategoryComboBox";
            this.stockCategoryComboBox.Size = new System.Drawing.Size(204, 21);
            this.stockCategoryComboBox.TabIndex = 8;
            this.stockCategoryComboBox.ValueMember = "Id";
            // 
            // stockCategoryBindingSource
            // 
            this.stockCategoryBindingSource.DataSource = typeof(MelriVio.Data.StockCategory);
            // 
            // StockItemUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.panel8);
            this.Controls.Add(this.panel7);
            this.Controls.Add(this.panel3);
            this.Name = "StockItemUserControl";
            this.Padding = new System.Windows.Forms.Padding(10);
            this.Size = new System.Drawing.Size(933, 586);
            this.Load += new System.EventHandler(this.StockItemUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.stockItemBindingSource)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel6.ResumeLayout(false);
            this.panel9.ResumeLayout(false);
            this.panel10.ResumeLayout(false);
            this.panel10.PerformLayout();
            this.panel5.ResumeLayout(false);
            this.panel5.PerformLayout();
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            this.customFieldsPanel.ResumeLayout(false);
            this.customFieldsPanel.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.salesCategoryBindingSource)).EndInit();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panel7.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.stockCategoryBindingSource)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
