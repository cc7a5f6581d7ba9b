namespace MelriVio
{
    partial class CustomerUserControl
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
            System.Windows.Forms.Label idLabel;
            System.Windows.Forms.Label emailLabel;
            System.Windows.Forms.Label contactLabel;
            System.Windows.Forms.Label phone3Label;
            System.Windows.Forms.Label phone1Label;
            System.Windows.Forms.Label phone2Label;
            System.Windows.Forms.Label showAlertLabel;
            System.Windows.Forms.Label showReminderLabel;
            System.Windows.Forms.Label alertLabel;
            System.Windows.Forms.Label reminderLabel;
            System.Windows.Forms.Label postalCodeLabel;
            System.Windows.Forms.Label addressLabel;
            System.Windows.Forms.Label countryLabel;
            System.Windows.Forms.Label cityLabel;
            System.Windows.Forms.Label provinceLabel;
            System.Windows.Forms.Label inactiveLabel;
            System.Windows.Forms.Label defaultLabourLabel;
            System.Windows.Forms.Label priceLevel1Label;
            System.Windows.Forms.Label priceLevel4Label;
            System.Windows.Forms.Label priceLevel2Label;
            System.Windows.Forms.Label priceLevel3Label;
            System.Windows.Forms.Label chargeCustomerLabel;
            System.Windows.Forms.Label chargeInterestLabel;
            System.Windows.Forms.Label sendStatementLabel;
            System.Windows.Forms.Label taxProfileIdLabel;
            System.Windows.Forms.Label label1;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomerUserControl));
            this.customerBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.firstNameLabel = new System.Windows.Forms.Label();
            this.lastNameLabel = new System.Windows.Forms.Label();
            this.maxBalanceLabel = new System.Windows.Forms.Label();
            this.taxExemptLabel = new System.Windows.Forms.Label();
            this.tax2ExemptLabel = new System.Windows.Forms.Label();
            this.firstNameTextBox = new System.Windows.Forms.TextBox();
            this.lastNameTextBox = new System.Windows.Forms.TextBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.nameLabel = new System.Windows.Forms.Label();
            this.customerTypeComboBox = new System.Windows.Forms.ComboBox();
            this.idTextBox = new System.Windows.Forms.TextBox();
            this.emailTextBox = new System.Windows.Forms.TextBox();
            this.contactTextBox = new System.Windows.Forms.TextBox();
            this.nameTextBox = new System.Windows.Forms.TextBox();
            this.phone1TypeComboBox = new System.Windows.Forms.ComboBox();
            this.phone1TextBox = new System.Windows.Forms.TextBox();
            this.inactiveCheckBox = new System.Windows.Forms.CheckBox();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.ordersTabPage = new System.Windows.Forms.TabPage();
            this.orderListUserControl1 = new OrderListUserControl();
            this.serviceItemsTabPage = new System.Windows.Forms.TabPage();
            this.serviceItemListUserControl1 = new ServiceItemListUserControl();
            this.appointmentsTabPage = new System.Windows.Forms.TabPage();
            this.appointmentsUserControl1 = new AppointmentsUserControl();
            this.salesHistoryTabPage = new System.Windows.Forms.TabPage();
            this.customerSalesHistoryUserControl1 = new CustomerSalesHistoryUserControl();
            this.chargesTabPage = new System.Windows.Forms.TabPage();
            this.customerHistoryUserControl1 = new CustomerHistoryUserControl();
            this.attachmentsTabPage = new System.Windows.Forms.TabPage();
            this.attachmentListUserControl1 = new AttachmentListUserControl();
            this.customField10TextBox = new System.Windows.Forms.TextBox();
            this.customField9TextBox = new System.Windows.Forms.TextBox();
            this.customField8TextBox = new System.Windows.Forms.TextBox();
            this.customField7TextBox = new System.Windows.Forms.TextBox();
            this.customField6TextBox = new System.Windows.Forms.TextBox();
            this.customField5TextBox = new System.Windows.Forms.TextBox();
            this.customField4TextBox = new System.Windows.Forms.TextBox();
            this.customField3TextBox = new System.Windows.Forms.TextBox();
            this.customField2TextBox = new System.Windows.Forms.TextBox();
            this.customField1TextBox = new System.Windows.Forms.TextBox();
            this.showReminderCheckBox = new System.Windows.Forms.CheckBox();
            this.showAlertCheckBox = new System.Windows.Forms.CheckBox();
            this.reminderTextBox = new System.Windows.Forms.TextBox();
            this.defaultLabourTextBox = new System.Windows.Forms.TextBox();
            this.alertTextBox = new System.Windows.Forms.TextBox();
            this.postalCodeTextBox = new System.Windows.Forms.TextBox();
            this.countryTextBox = new System.Windows.Forms.TextBox();
            this.provinceTextBox = new System.Windows.Forms.TextBox();
            this.cityTextBox = new System.Windows.Forms.TextBox();
            this.addressTextBox = new System.Windows.Forms.TextBox();
            this.taxExemptCheckBox = new System.Windows.Forms.CheckBox();
            this.tax2ExemptCheckBox = new System.Windows.Forms.CheckBox();
            this.sendStatementCheckBox = new System.Windows.Forms.CheckBox();
            this.priceLevel4CheckBox = new System.Windows.Forms.CheckBox();
            this.priceLevel3CheckBox = new System.Windows.Forms.CheckBox();
            this.priceLevel2CheckBox = new System.Windows.Forms.CheckBox();
            this.priceLevel1CheckBox = new System.Windows.Forms.CheckBox();
            this.maxBalanceTextBox = new System.Windows.Forms.TextBox();
            this.chargeInterestCheckBox = new System.Windows.Forms.CheckBox();
            this.chargeCustomerCheckBox = new System.Windows.Forms.CheckBox();
            this.phone3TextBox = new System.Windows.Forms.TextBox();
            this.phone2TextBox = new System.Windows.Forms.TextBox();
            this.panel2 = new System.Windows.Forms.Panel();
            this.phone3TypeComboBox = new System.Windows.Forms.ComboBox();
            this.phone2TypeComboBox = new System.Windows.Forms.ComboBox();
            this.panel7 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.panel5 = new System.Windows.Forms.Panel();
            this.panel12 = new System.Windows.Forms.Panel();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.changePictureToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.removePictureToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.dottedLine1 = new DottedLine();
            this.dottedLine2 = new DottedLine();
            this.panel8 = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.customFieldsPanel = new System.Windows.Forms.Panel();
            this.customField10Label = new System.Windows.Forms.Label();
            this.customField1Label = new System.Windows.Forms.Label();
            this.customField9Label = new System.Windows.Forms.Label();
            this.customField2Label = new System.Windows.Forms.Label();
            this.customField8Label = new System.Windows.Forms.Label();
            this.customField3Label = new System.Windows.Forms.Label();
            this.customField7Label = new System.Windows.Forms.Label();
            this.customField4Label = new System.Windows.Forms.Label();
            this.customField6Label = new System.Windows.Forms.Label();
            this.customField5Label = new System.Windows.Forms.Label();
            this.dottedLine8 = new DottedLine();
            this.panel9 = new System.Windows.Forms.Panel();
            this.taxProfileIdComboBox = new System.Windows.Forms.ComboBox();
            this.taxProfileBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.dottedLabel2 = new DottedLabel();
            this.panel11 = new System.Windows.Forms.Panel();
            this.dottedLine6 = new DottedLine();
            this.dottedLine5 = new DottedLine();
            this.panel6 = new System.Windows.Forms.Panel();
            this.dottedLine4 = new DottedLine();
            this.dottedLabel1 = new DottedLabel();
            this.panel10 = new System.Windows.Forms.Panel();
            this.openPictureDialog = new System.Windows.Forms.OpenFileDialog();
            this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
            idLabel = new System.Windows.Forms.Label();
            emailLabel = new System.Windows.Forms.Label();
            contactLabel = new System.Windows.Forms.Label();
            phone3Label = new System.Windows.Forms.Label();
            phone1Label = new System.Windows.Forms.Label();
            phone2Label = new System.Windows.Forms.Label();
            showAlertLabel = new System.Windows.Forms.Label();
            showReminderLabel = new System.Windows.Forms.Label();
            alertLabel = new System.Windows.Forms.Label();
            reminderLabel = new System.Windows.Forms.Label();
            postalCodeLabel = new System.Windows.Forms.Label();
            addressLabel = new System.Windows.Forms.Label();
            countryLabel = new System.Windows.Forms.Label();
            cityLabel = new System.Windows.Forms.Label();
            provinceLabel = new System.Windows.Forms.Label();
            inactiveLabel = new System.Windows.Forms.Label();
            defaultLabourLabel = new System.Windows.Forms.Label();
            priceLevel1Label = new System.Windows.Forms.Label();
            priceLevel4Label = new System.Windows.Forms.Label();
            priceLevel2Label = new System.Windows.Forms.Label();
            priceLevel3Label = new System.Windows.Forms.Label();
            chargeCustomerLabel = new System.Windows.Forms.Label();
            chargeInterestLabel = new System.Windows.Forms.Label();
            sendStatementLabel = new System.Windows.Forms.Label();
            taxProfileIdLabel = new System.Windows.Forms.Label();
            label1 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.customerBindingSource)).BeginInit();
            this.panel1.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.ordersTabPage.SuspendLayout();
            this.serviceItemsTabPage.SuspendLayout();
            this.appointmentsTabPage.SuspendLayout();
            this.salesHistoryTabPage.SuspendLayout();
            this.chargesTabPage.SuspendLayout();
            this.attachmentsTabPage.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel7.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel12.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            this.panel8.SuspendLayout();
            this.panel4.SuspendLayout();
            this.customFieldsPanel.SuspendLayout();
            this.panel9.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.taxProfileBindingSource)).BeginInit();
            this.panel11.SuspendLayout();
            this.panel6.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
            this.SuspendLayout();
            // 
            // idLabel
            // 
            resources.ApplyResources(idLabel, "idLabel");
            idLabel.Name = "idLabel";
            // 
            // emailLabel
            // 
            resources.ApplyResources(emailLabel, "emailLabel");
            emailLabel.Name = "emailLabel";
            // 
            // contactLabel
            // 
            resources.ApplyResources(contactLabel, "contactLabel");
            contactLabel.Name = "contactLabel";
            // 
            // phone3Label
            // 
            resources.ApplyResources(phone3Label, "phone3Label");
            phone3Label.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone3Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            phone3Label.Name = "phone3Label";
            // 
            // customerBindingSource
            // 
            this.customerBindingSource.DataSource = typeof(MelriVio.Data.Customer);
            this.customerBindingSource.CurrentItemChanged += new System.EventHandler(this.customerBindingSource_CurrentItemChanged);
            // 
            // phone1Label
            // 
            resources.ApplyResources(phone1Label, "phone1Label");
            phone1Label.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone1Type", true));
            phone1Label.Name = "phone1Label";
            // 
            // phone2Label
            // 
            resources.ApplyResources(phone2Label, "phone2Label");
            phone2Label.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone2Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            phone2Label.Name = "phone2Label";
            // 
            // showAlertLabel
            // 
            resources.ApplyResources(showAlertLabel, "showAlertLabel");
            showAlertLabel.Name = "showAlertLabel";
            // 
            // showReminderLabel
            // 
            resources.ApplyResources(showReminderLabel, "showReminderLabel");
            showReminderLabel.Name = "showReminderLabel";
            // 
            // alertLabel
            // 
            resources.ApplyResources(alertLabel, "alertLabel");
            alertLabel.Name = "alertLabel";
            // 
            // reminderLabel
            // 
            resources.ApplyResources(reminderLabel, "reminderLabel");
            reminderLabel.Name = "reminderLabel";
            // 
            // postalCodeLabel
            // 
            resources.ApplyResources(postalCodeLabel, "postalCodeLabel");
            postalCodeLabel.Name = "postalCodeLabel";
            // 
            // addressLabel
            // 
            resources.ApplyResources(addressLabel, "addressLabel");
            addressLabel.Name = "addressLabel";
            // 
            // countryLabel
            // 
            resources.ApplyResources(countryLabel, "countryLabel");
            countryLabel.Name = "countryLabel";
            // 
            // cityLabel
            // 
            resources.ApplyResources(cityLabel, "cityLabel");
            cityLabel.Name = "cityLabel";
            // 
            // provinceLabel
            // 
            resources.ApplyResources(provinceLabel, "provinceLabel");
            provinceLabel.Name = "provinceLabel";
            // 
            // inactiveLabel
            // 
            resources.ApplyResources(inactiveLabel, "inactiveLabel");
            inactiveLabel.Name = "inactiveLabel";
            // 
            // defaultLabourLabel
            // 
            resources.ApplyResources(defaultLabourLabel, "defaultLabourLabel");
            defaultLabourLabel.Name = "defaultLabourLabel";
            // 
            // priceLevel1Label
            // 
            resources.ApplyResources(priceLevel1Label, "priceLevel1Label");
            priceLevel1Label.Name = "priceLevel1Label";
            // 
            // priceLevel4Label
            // 
            resources.ApplyResources(priceLevel4Label, "priceLevel4Label");
            priceLevel4Label.Name = "priceLevel4Label";
            // 
            // priceLevel2Label
            // 
            resources.ApplyResources(priceLevel2Label, "priceLevel2Label");
            priceLevel2Label.Name = "priceLevel2Label";
            // 
            // priceLevel3Label
            // 
            resources.ApplyResources(priceLevel3Label, "priceLevel3Label");
            priceLevel3Label.Name = "priceLevel3Label";
            // 
            // chargeCustomerLabel
            // 
            resources.ApplyResources(chargeCustomerLabel, "chargeCustomerLabel");
            chargeCustomerLabel.Name = "chargeCustomerLabel";
            // 
            // chargeInterestLabel
            // 
            resources.ApplyResources(chargeInterestLabel, "chargeInterestLabel");
            chargeInterestLabel.Name = "chargeInterestLabel";
            // 
            // sendStatementLabel
            // 
            resources.ApplyResources(sendStatementLabel, "sendStatementLabel");
            sendStatementLabel.Name = "sendStatementLabel";
            // 
            // taxProfileIdLabel
            // 
            resources.ApplyResources(taxProfileIdLabel, "taxProfileIdLabel");
            taxProfileIdLabel.Name = "taxProfileIdLabel";
            // 
            // label1
            // 
            resources.ApplyResources(label1, "label1");
            label1.Name = "label1";
            // 
            // firstNameLabel
            // 
            resources.ApplyResources(this.firstNameLabel, "firstNameLabel");
            this.firstNameLabel.Name = "firstNameLabel";
            // 
            // lastNameLabel
            // 
            resources.ApplyResources(this.lastNameLabel, "lastNameLabel");
            this.lastNameLabel.Name = "lastNameLabel";
            // 
            // maxBalanceLabel
            // 
            resources.ApplyResources(this.maxBalanceLabel, "maxBalanceLabel");
            this.maxBalanceLabel.Name = "maxBalanceLabel";
            // 
            // taxExemptLabel
            // 
            resources.ApplyResources(this.taxExemptLabel, "taxExemptLabel");
            this.taxExemptLabel.Name = "taxExemptLabel";
            // 
            // tax2ExemptLabel
            // 
            resources.ApplyResources(this.tax2ExemptLabel, "tax2ExemptLabel");
            this.tax2ExemptLabel.Name = "tax2ExemptLabel";
            // 
            // firstNameTextBox
            // 
            resources.ApplyResources(this.firstNameTextBox, "firstNameTextBox");
            this.firstNameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "FirstName", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.firstNameTextBox.Name = "firstNameTextBox";
            // 
            // lastNameTextBox
            // 
            resources.ApplyResources(this.lastNameTextBox, "lastNameTextBox");
            this.lastNameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "LastName", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.lastNameTextBox.Name = "lastNameTextBox";
            // 
            // panel1
            // 
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Controls.Add(this.nameLabel);
            this.panel1.Controls.Add(this.customerTypeComboBox);
            this.panel1.Controls.Add(label1);
            this.panel1.Controls.Add(idLabel);
            this.panel1.Controls.Add(this.idTextBox);
            this.panel1.Controls.Add(emailLabel);
            this.panel1.Controls.Add(this.emailTextBox);
            this.panel1.Controls.Add(contactLabel);
            this.panel1.Controls.Add(this.contactTextBox);
            this.panel1.Controls.Add(this.firstNameLabel);
            this.panel1.Controls.Add(this.lastNameLabel);
            this.panel1.Controls.Add(this.firstNameTextBox);
            this.panel1.Controls.Add(this.lastNameTextBox);
            this.panel1.Controls.Add(this.nameTextBox);
            this.panel1.Name = "panel1";
            // 
            // nameLabel
            // 
            resources.ApplyResources(this.nameLabel, "nameLabel");
            this.nameLabel.Name = "nameLabel";
            // 
            // customerTypeComboBox
            // 
            resources.ApplyResources(this.customerTypeComboBox, "customerTypeComboBox");
            this.customerTypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", this.customerBindingSource, "CustomerTypeId", true));
            this.customerTypeComboBox.DisplayMember = "Id";
            this.customerTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.customerTypeComboBox.FormattingEnabled = true;
            this.customerTypeComboBox.MinimumSize = new System.Drawing.Size(188, 0);
            this.customerTypeComboBox.Name = "customerTypeComboBox";
            this.customerTypeComboBox.ValueMember = "Id";
            // 
            // idTextBox
            // 
            resources.ApplyResources(this.idTextBox, "idTextBox");
            this.idTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Id", true));
            this.idTextBox.Name = "idTextBox";
            this.idTextBox.ReadOnly = true;
            this.idTextBox.TabStop = false;
            // 
            // emailTextBox
            // 
            resources.ApplyResources(this.emailTextBox, "emailTextBox");
            this.emailTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Email", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.emailTextBox.Name = "emailTextBox";
            // 
            // contactTextBox
            // 
            resources.ApplyResources(this.contactTextBox, "contactTextBox");
            this.contactTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Contact", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.contactTextBox.Name = "contactTextBox";
            // 
            // nameTextBox
            // 
            resources.ApplyResources(this.nameTextBox, "nameTextBox");
            this.nameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "LastName", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.nameTextBox.Name = "nameTextBox";
            // 
            // phone1TypeComboBox
            // 
            resources.ApplyResources(this.phone1TypeComboBox, "phone1TypeComboBox");
            this.phone1TypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone1Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone1TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.phone1TypeComboBox.DropDownWidth = 60;
            this.phone1TypeComboBox.FormattingEnabled = true;
            this.phone1TypeComboBox.Items.AddRange(new object[] {
            resources.GetString("phone1TypeComboBox.Items"),
            resources.GetString("phone1TypeComboBox.Items1"),
            resources.GetString("phone1TypeComboBox.Items2")});
            this.phone1TypeComboBox.Name = "phone1TypeComboBox";
            this.phone1TypeComboBox.TabStop = false;
            // 
            // phone1TextBox
            // 
            resources.ApplyResources(this.phone1TextBox, "phone1TextBox");
            this.phone1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone1TextBox.Name = "phone1TextBox";
            // 
            // inactiveCheckBox
            // 
            resources.ApplyResources(this.inactiveCheckBox, "inactiveCheckBox");
            this.inactiveCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "Inactive", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.inactiveCheckBox.Name = "inactiveCheckBox";
            this.inactiveCheckBox.TabStop = false;
            this.inactiveCheckBox.UseVisualStyleBackColor = true;
            // 
            // tabControl1
            // 
            resources.ApplyResources(this.tabControl1, "tabControl1");
            this.tabControl1.Controls.Add(this.ordersTabPage);
            this.tabControl1.Controls.Add(this.serviceItemsTabPage);
            this.tabControl1.Controls.Add(this.appointmentsTabPage);
            this.tabControl1.Controls.Add(this.salesHistoryTabPage);
            this.tabControl1.Controls.Add(this.chargesTabPage);
            this.tabControl1.Controls.Add(this.attachmentsTabPage);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            // 
            // ordersTabPage
            // 
            resources.ApplyResources(this.ordersTabPage, "ordersTabPage");
            this.ordersTabPage.Controls.Add(this.orderListUserControl1);
            this.ordersTabPage.Name = "ordersTabPage";
            this.ordersTabPage.UseVisualStyleBackColor = true;
            // 
            // orderListUserControl1
            // 
            resources.ApplyResources(this.orderListUserControl1, "orderListUserControl1");
            this.orderListUserControl1.ActiveFilter = ActiveFilter.Active;
            this.orderListUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.orderListUserControl1.DocumentTypeFilter = ViewDcoumentType.All;
            this.orderListUserControl1.FindString = null;
            this.orderListUserControl1.ListViewBorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.orderListUserControl1.Name = "orderListUserControl1";
            this.orderListUserControl1.ShowAlphaBar = false;
            this.orderListUserControl1.ShowStatusStrip = false;
            this.orderListUserControl1.StatusFilter = ViewOrderStatus.All;
            // 
            // serviceItemsTabPage
            // 
            resources.ApplyResources(this.serviceItemsTabPage, "serviceItemsTabPage");
            this.serviceItemsTabPage.Controls.Add(this.serviceItemListUserControl1);
            this.serviceItemsTabPage.Name = "serviceItemsTabPage";
            this.serviceItemsTabPage.UseVisualStyleBackColor = true;
            // 
            // serviceItemListUserControl1
            // 
            resources.ApplyResources(this.serviceItemListUserControl1, "serviceItemListUserControl1");
            this.serviceItemListUserControl1.ActiveFilter = ActiveFilter.Active;
            this.serviceItemListUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.serviceItemListUserControl1.FindString = null;
            this.serviceItemListUserControl1.Name = "serviceItemListUserControl1";
            // 
            // appointmentsTabPage
            // 
            resources.ApplyResources(this.appointmentsTabPage, "appointmentsTabPage");
            this.appointmentsTabPage.Controls.Add(this.appointmentsUserControl1);
            this.appointmentsTabPage.Name = "appointmentsTabPage";
            this.appointmentsTabPage.UseVisualStyleBackColor = true;
            // 
            // appointmentsUserControl1
            // 
            resources.ApplyResources(this.appointmentsUserControl1, "appointmentsUserControl1");
            this.appointmentsUserControl1.ActiveFilter = ActiveFilter.Active;
            this.appointmentsUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.appointmentsUserControl1.FindString = null;
            this.appointmentsUserControl1.Name = "appointmentsUserControl1";
            // 
            // salesHistoryTabPage
            // 
            resources.ApplyResources(this.salesHistoryTabPage, "salesHistoryTabPage");
            this.salesHistoryTabPage.Controls.Add(this.customerSalesHistoryUserControl1);
            this.salesHistoryTabPage.Name = "salesHistoryTabPage";
            this.salesHistoryTabPage.UseVisualStyleBackColor = true;
            // 
            // customerSalesHistoryUserControl1
            // 
            resources.ApplyResources(this.customerSalesHistoryUserControl1, "customerSalesHistoryUserControl1");
            this.customerSalesHistoryUserControl1.BackColor = System.Drawing.Color.White;
            this.customerSalesHistoryUserControl1.Name = "customerSalesHistoryUserControl1";
            // 
            // chargesTabPage
            // 
            resources.ApplyResources(this.chargesTabPage, "chargesTabPage");
            this.chargesTabPage.Controls.Add(this.customerHistoryUserControl1);
            this.chargesTabPage.Name = "chargesTabPage";
            this.chargesTabPage.UseVisualStyleBackColor = true;
            // 
            // customerHistoryUserControl1
            // 
            resources.ApplyResources(this.customerHistoryUserControl1, "customerHistoryUserControl1");
            this.customerHistoryUserControl1.BackColor = System.Drawing.Color.White;
            this.customerHistoryUserControl1.Name = "customerHistoryUserControl1";
            this.customerHistoryUserControl1.ShowDetail = true;
            // 
            // attachmentsTabPage
            // 
            resources.ApplyResources(this.attachmentsTabPage, "attachmentsTabPage");
            this.attachmentsTabPage.Controls.Add(this.attachmentListUserControl1);
            this.attachmentsTabPage.Name = "attachmentsTabPage";
            this.attachmentsTabPage.UseVisualStyleBackColor = true;
            // 
            // attachmentListUserControl1
            // 
            resources.ApplyResources(this.attachmentListUserControl1, "attachmentListUserControl1");
            this.attachmentListUserControl1.ActiveFilter = ActiveFilter.Active;
            this.attachmentListUserControl1.BackColor = System.Drawing.Color.White;
            this.attachmentListUserControl1.FindString = null;
            this.attachmentListUserControl1.Name = "attachmentListUserControl1";
            this.attachmentListUserControl1.ParentId = 0;
            this.attachmentListUserControl1.ParentType = null;
            this.attachmentListUserControl1.DataChanged += new System.EventHandler(this.attachmentListUserControl1_DataChanged);
            // 
            // customField10TextBox
            // 
            resources.ApplyResources(this.customField10TextBox, "customField10TextBox");
            this.customField10TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField10", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField10TextBox.Name = "customField10TextBox";
            // 
            // customField9TextBox
            // 
            resources.ApplyResources(this.customField9TextBox, "customField9TextBox");
            this.customField9TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField9", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField9TextBox.Name = "customField9TextBox";
            // 
            // customField8TextBox
            // 
            resources.ApplyResources(this.customField8TextBox, "customField8TextBox");
            this.customField8TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField8", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField8TextBox.Name = "customField8TextBox";
            // 
            // customField7TextBox
            // 
            resources.ApplyResources(this.customField7TextBox, "customField7TextBox");
            this.customField7TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField7", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField7TextBox.Name = "customField7TextBox";
            // 
            // customField6TextBox
            // 
            resources.ApplyResources(this.customField6TextBox, "customField6TextBox");
            this.customField6TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField6", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField6TextBox.Name = "customField6TextBox";
            // 
            // customField5TextBox
            // 
            resources.ApplyResources(this.customField5TextBox, "customField5TextBox");
            this.customField5TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField5", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField5TextBox.Name = "customField5TextBox";
            // 
            // customField4TextBox
            // 
            resources.ApplyResources(this.customField4TextBox, "customField4TextBox");
            this.customField4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField4", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField4TextBox.Name = "customField4TextBox";
            // 
            // customField3TextBox
            // 
            resources.ApplyResources(this.customField3TextBox, "customField3TextBox");
            this.customField3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField3TextBox.Name = "customField3TextBox";
            // 
            // customField2TextBox
            // 
            resources.ApplyResources(this.customField2TextBox, "customField2TextBox");
            this.customField2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField2TextBox.Name = "customField2TextBox";
            // 
            // customField1TextBox
            // 
            resources.ApplyResources(this.customField1TextBox, "customField1TextBox");
            this.customField1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "CustomField1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField1TextBox.Name = "customField1TextBox";
            // 
            // showReminderCheckBox
            // 
            resources.ApplyResources(this.showReminderCheckBox, "showReminderCheckBox");
            this.showReminderCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "ShowReminder", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.showReminderCheckBox.Name = "showReminderCheckBox";
            this.showReminderCheckBox.TabStop = false;
            this.showReminderCheckBox.UseVisualStyleBackColor = true;
            // 
            // showAlertCheckBox
            // 
            resources.ApplyResources(this.showAlertCheckBox, "showAlertCheckBox");
            this.showAlertCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "ShowAlert", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.showAlertCheckBox.Name = "showAlertCheckBox";
            this.showAlertCheckBox.TabStop = false;
            this.showAlertCheckBox.UseVisualStyleBackColor = true;
            // 
            // reminderTextBox
            // 
            resources.ApplyResources(this.reminderTextBox, "reminderTextBox");
            this.reminderTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Reminder", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.reminderTextBox.Name = "reminderTextBox";
            this.nHunspellTextBoxExtender1.SetSpellCheckEnabled(this.reminderTextBox, true);
            // 
            // defaultLabourTextBox
            // 
            resources.ApplyResources(this.defaultLabourTextBox, "defaultLabourTextBox");
            this.defaultLabourTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "LabourAmount", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.defaultLabourTextBox.Name = "defaultLabourTextBox";
            // 
            // alertTextBox
            // 
            resources.ApplyResources(this.alertTextBox, "alertTextBox");
            this.alertTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Alert", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.alertTextBox.Name = "alertTextBox";
            this.nHunspellTextBoxExtender1.SetSpellCheckEnabled(this.alertTextBox, true);
            // 
            // postalCodeTextBox
            // 
            resources.ApplyResources(this.postalCodeTextBox, "postalCodeTextBox");
            this.postalCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
            this.postalCodeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "PostalCode", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.postalCodeTextBox.Name = "postalCodeTextBox";
            // 
            // countryTextBox
            // 
            resources.ApplyResources(this.countryTextBox, "countryTextBox");
            this.countryTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Country", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.countryTextBox.Name = "countryTextBox";
            // 
            // provinceTextBox
            // 
            resources.ApplyResources(this.provinceTextBox, "provinceTextBox");
            this.provinceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Province", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.provinceTextBox.Name = "provinceTextBox";
            // 
            // cityTextBox
            // 
            resources.ApplyResources(this.cityTextBox, "cityTextBox");
            this.cityTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "City", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.cityTextBox.Name = "cityTextBox";
            // 
            // addressTextBox
            // 
            resources.ApplyResources(this.addressTextBox, "addressTextBox");
            this.addressTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Address", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.addressTextBox.Name = "addressTextBox";
            // 
            // taxExemptCheckBox
            // 
            resources.ApplyResources(this.taxExemptCheckBox, "taxExemptCheckBox");
            this.taxExemptCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "Tax1Exempt", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.taxExemptCheckBox.Name = "taxExemptCheckBox";
            this.taxExemptCheckBox.TabStop = false;
            this.taxExemptCheckBox.UseVisualStyleBackColor = true;
            // 
            // tax2ExemptCheckBox
            // 
            resources.ApplyResources(this.tax2ExemptCheckBox, "tax2ExemptCheckBox");
            this.tax2ExemptCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "Tax2Exempt", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tax2ExemptCheckBox.Name = "tax2ExemptCheckBox";
            this.tax2ExemptCheckBox.TabStop = false;
            this.tax2ExemptCheckBox.UseVisualStyleBackColor = true;
            // 
            // sendStatementCheckBox
            // 
            resources.ApplyResources(this.sendStatementCheckBox, "sendStatementCheckBox");
            this.sendStatementCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "SendStatement", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.sendStatementCheckBox.Name = "sendStatementCheckBox";
            this.sendStatementCheckBox.TabStop = false;
            this.sendStatementCheckBox.UseVisualStyleBackColor = true;
            // 
            // priceLevel4CheckBox
            // 
            resources.ApplyResources(this.priceLevel4CheckBox, "priceLevel4CheckBox");
            this.priceLevel4CheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "PriceLevel4", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.priceLevel4CheckBox.Name = "priceLevel4CheckBox";
            this.priceLevel4CheckBox.TabStop = false;
            this.priceLevel4CheckBox.UseVisualStyleBackColor = true;
            // 
            // priceLevel3CheckBox
            // 
            resources.ApplyResources(this.priceLevel3CheckBox, "priceLevel3CheckBox");
            this.priceLevel3CheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "PriceLevel3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.priceLevel3CheckBox.Name = "priceLevel3CheckBox";
            this.priceLevel3CheckBox.TabStop = false;
            this.priceLevel3CheckBox.UseVisualStyleBackColor = true;
            // 
            // priceLevel2CheckBox
            // 
            resources.ApplyResources(this.priceLevel2CheckBox, "priceLevel2CheckBox");
            this.priceLevel2CheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "PriceLevel2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.priceLevel2CheckBox.Name = "priceLevel2CheckBox";
            this.priceLevel2CheckBox.TabStop = false;
            this.priceLevel2CheckBox.UseVisualStyleBackColor = true;
            // 
            // priceLevel1CheckBox
            // 
            resources.ApplyResources(this.priceLevel1CheckBox, "priceLevel1CheckBox");
            this.priceLevel1CheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "PriceLevel1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.priceLevel1CheckBox.Name = "priceLevel1CheckBox";
            this.priceLevel1CheckBox.TabStop = false;
            this.priceLevel1CheckBox.UseVisualStyleBackColor = true;
            // 
            // maxBalanceTextBox
            // 
            resources.ApplyResources(this.maxBalanceTextBox, "maxBalanceTextBox");
            this.maxBalanceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "MaxBalance", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.maxBalanceTextBox.Name = "maxBalanceTextBox";
            // 
            // chargeInterestCheckBox
            // 
            resources.ApplyResources(this.chargeInterestCheckBox, "chargeInterestCheckBox");
            this.chargeInterestCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "ChargeInterest", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.chargeInterestCheckBox.Name = "chargeInterestCheckBox";
            this.chargeInterestCheckBox.TabStop = false;
            this.chargeInterestCheckBox.UseVisualStyleBackColor = true;
            // 
            // chargeCustomerCheckBox
            // 
            resources.ApplyResources(this.chargeCustomerCheckBox, "chargeCustomerCheckBox");
            this.chargeCustomerCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.customerBindingSource, "AllowCharge", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.chargeCustomerCheckBox.Name = "chargeCustomerCheckBox";
            this.chargeCustomerCheckBox.TabStop = false;
            this.chargeCustomerCheckBox.UseVisualStyleBackColor = true;
            // 
            // phone3TextBox
            // 
            resources.ApplyResources(this.phone3TextBox, "phone3TextBox");
            this.phone3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone3TextBox.Name = "phone3TextBox";
            // 
            // phone2TextBox
            // 
            resources.ApplyResources(this.phone2TextBox, "phone2TextBox");
            this.phone2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone2TextBox.Name = "phone2TextBox";
            // 
            // panel2
            // 
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Controls.Add(this.phone3TypeComboBox);
            this.panel2.Controls.Add(this.phone2TypeComboBox);
            this.panel2.Controls.Add(this.phone1TypeComboBox);
            this.panel2.Controls.Add(this.phone1TextBox);
            this.panel2.Controls.Add(phone3Label);
            this.panel2.Controls.Add(phone1Label);
            this.panel2.Controls.Add(this.phone3TextBox);
            this.panel2.Controls.Add(this.phone2TextBox);
            this.panel2.Controls.Add(phone2Label);
            this.panel2.Name = "panel2";
            // 
            // phone3TypeComboBox
            // 
            resources.ApplyResources(this.phone3TypeComboBox, "phone3TypeComboBox");
            this.phone3TypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone3Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone3TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.phone3TypeComboBox.DropDownWidth = 60;
            this.phone3TypeComboBox.FormattingEnabled = true;
            this.phone3TypeComboBox.Items.AddRange(new object[] {
            resources.GetString("phone3TypeComboBox.Items"),
            resources.GetString("phone3TypeComboBox.Items1"),
            resources.GetString("phone3TypeComboBox.Items2")});
            this.phone3TypeComboBox.Name = "phone3TypeComboBox";
            this.phone3TypeComboBox.TabStop = false;
            // 
            // phone2TypeComboBox
            // 
            resources.ApplyResources(this.phone2TypeComboBox, "phone2TypeComboBox");
            this.phone2TypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone2Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone2TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.phone2TypeComboBox.DropDownWidth = 60;
            this.phone2TypeComboBox.FormattingEnabled = true;
            this.phone2TypeComboBox.Items.AddRange(new object[] {
            resources.GetString("phone2TypeComboBox.Items"),
            resources.GetString("phone2TypeComboBox.Items1"),
            resources.GetString("phone2TypeComboBox.Items2")});
            this.phone2TypeComboBox.Name = "phone2TypeComboBox";
            this.phone2TypeComboBox.TabStop = false;
            // 
            // panel7
            // 
            resources.ApplyResources(this.panel7, "panel7");
            this.panel7.Controls.Add(showAlertLabel);
            this.panel7.Controls.Add(this.alertTextBox);
            this.panel7.Controls.Add(showReminderLabel);
            this.panel7.Controls.Add(alertLabel);
            this.panel7.Controls.Add(this.showReminderCheckBox);
            this.panel7.Controls.Add(this.reminderTextBox);
            this.panel7.Controls.Add(reminderLabel);
            this.panel7.Controls.Add(this.showAlertCheckBox);
            this.panel7.Name = "panel7";
            // 
            // panel3
            // 
            resources.ApplyResources(this.panel3, "panel3");
            this.panel3.Controls.Add(this.panel5);
            this.panel3.Controls.Add(this.panel12);
            this.panel3.Controls.Add(this.dottedLine1);
            this.panel3.Name = "panel3";
            // 
            // panel5
            // 
            resources.ApplyResources(this.panel5, "panel5");
            this.panel5.Controls.Add(postalCodeLabel);
            this.panel5.Controls.Add(addressLabel);
            this.panel5.Controls.Add(this.postalCodeTextBox);
            this.panel5.Controls.Add(this.addressTextBox);
            this.panel5.Controls.Add(countryLabel);
            this.panel5.Controls.Add(this.cityTextBox);
            this.panel5.Controls.Add(this.countryTextBox);
            this.panel5.Controls.Add(cityLabel);
            this.panel5.Controls.Add(provinceLabel);
            this.panel5.Controls.Add(this.provinceTextBox);
            this.panel5.Name = "panel5";
            // 
            // panel12
            // 
            resources.ApplyResources(this.panel12, "panel12");
            this.panel12.Controls.Add(this.pictureBox1);
            this.panel12.Name = "panel12";
            // 
            // pictureBox1
            // 
            resources.ApplyResources(this.pictureBox1, "pictureBox1");
            this.pictureBox1.ContextMenuStrip = this.contextMenuStrip1;
            this.pictureBox1.Image = global::MelriVio.Properties.Resources.unknown_person_96x96;
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.TabStop = false;
            this.pictureBox1.Click += new System.EventHandler(this.pictureBox1_Click);
            // 
            // contextMenuStrip1
            // 
            resources.ApplyResources(this.contextMenuStrip1, "contextMenuStrip1");
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.changePictureToolStripMenuItem,
            this.toolStripSeparator1,
            this.removePictureToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            // 
            // changePictureToolStripMenuItem
            // 
            resources.ApplyResources(this.changePictureToolStripMenuItem, "changePictureToolStripMenuItem");
            this.changePictureToolStripMenuItem.Name = "changePictureToolStripMenuItem";
            this.changePictureToolStripMenuItem.Click += new System.EventHandler(this.changePictureToolStripMenuItem_Click);
            // 
            // toolStripSeparator1
            // 
            resources.ApplyResources(this.toolStripSeparator1, "toolStripSeparator1");
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            // 
            // removePictureToolStripMenuItem
            // 
            resources.ApplyResources(this.removePictureToolStripMenuItem, "removePictureToolStripMenuItem");
            this.removePictureToolStripMenuItem.Name = "removePictureToolStripMenuItem";
            this.removePictureToolStripMenuItem.Click += new System.EventHandler(this.removePictureToolStripMenuItem_Click);
            // 
            // dottedLine1
            // 
            resources.ApplyResources(this.dottedLine1, "dottedLine1");
            this.dottedLine1.Name = "dottedLine1";
            this.dottedLine1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine1.TabStop = false;
            // 
            // dottedLine2
            // 
            resources.ApplyResources(this.dottedLine2, "dottedLine2");
            this.dottedLine2.Name = "dottedLine2";
            this.dottedLine2.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine2.TabStop = false;
            // 
            // panel8
            // 
            resources.ApplyResources(this.panel8, "panel8");
            this.panel8.Controls.Add(inactiveLabel);
            this.panel8.Controls.Add(this.defaultLabourTextBox);
            this.panel8.Controls.Add(this.inactiveCheckBox);
            this.panel8.Controls.Add(defaultLabourLabel);
            this.panel8.Name = "panel8";
            // 
            // panel4
            // 
            resources.ApplyResources(this.panel4, "panel4");
            this.panel4.Controls.Add(this.customFieldsPanel);
            this.panel4.Controls.Add(this.dottedLine8);
            this.panel4.Controls.Add(this.panel9);
            this.panel4.Controls.Add(this.dottedLabel2);
            this.panel4.Controls.Add(this.panel11);
            this.panel4.Controls.Add(this.dottedLine6);
            this.panel4.Controls.Add(this.panel8);
            this.panel4.Controls.Add(this.dottedLine5);
            this.panel4.Controls.Add(this.panel6);
            this.panel4.Controls.Add(this.dottedLine4);
            this.panel4.Controls.Add(this.panel2);
            this.panel4.Controls.Add(this.dottedLabel1);
            this.panel4.Name = "panel4";
            // 
            // customFieldsPanel
            // 
            resources.ApplyResources(this.customFieldsPanel, "customFieldsPanel");
            this.customFieldsPanel.Controls.Add(this.customField10Label);
            this.customFieldsPanel.Controls.Add(this.customField1Label);
            this.customFieldsPanel.Controls.Add(this.customField10TextBox);
            this.customFieldsPanel.Controls.Add(this.customField1TextBox);
            this.customFieldsPanel.Controls.Add(this.customField9Label);
            this.customFieldsPanel.Controls.Add(this.customField2TextBox);
            this.customFieldsPanel.Controls.Add(this.customField9TextBox);
            this.customFieldsPanel.Controls.Add(this.customField2Label);
            this.customFieldsPanel.Controls.Add(this.customField8Label);
            this.customFieldsPanel.Controls.Add(this.customField3TextBox);
            this.customFieldsPanel.Controls.Add(this.customField8TextBox);
            this.customFieldsPanel.Controls.Add(this.customField3Label);
            this.customFieldsPanel.Controls.Add(this.customField7Label);
            this.customFieldsPanel.Controls.Add(this.customField4TextBox);
            this.customFieldsPanel.Controls.Add(this.customField7TextBox);
            this.customFieldsPanel.Controls.Add(this.customField4Label);
            this.customFieldsPanel.Controls.Add(this.customField6Label);
            this.customFieldsPanel.Controls.Add(this.customField5Label);
            this.customFieldsPanel.Controls.Add(this.customField6TextBox);
            this.customFieldsPanel.Controls.Add(this.customField5TextBox);
            this.customFieldsPanel.Name = "customFieldsPanel";
            // 
            // customField10Label
            // 
            resources.ApplyResources(this.customField10Label, "customField10Label");
            this.customField10Label.Name = "customField10Label";
            // 
            // customField1Label
            // 
            resources.ApplyResources(this.customField1Label, "customField1Label");
            this.customField1Label.Name = "customField1Label";
            // 
            // customField9Label
            // 
            resources.ApplyResources(this.customField9Label, "customField9Label");
            this.customField9Label.Name = "customField9Label";
            // 
            // customField2Label
            // 
            resources.ApplyResources(this.customField2Label, "customField2Label");
            this.customField2Label.Name = "customField2Label";
            // 
            // customField8Label
            // 
            resources.ApplyResources(this.customField8Label, "customField8Label");
            this.customField8Label.Name = "customField8Label";
            // 
            // customField3Label
            // 
            resources.ApplyResources(this.customField3Label, "customField3Label");
            this.customField3Label.Name = "customField3Label";
            // 
            // customField7Label
            // 
            resources.ApplyResources(this.customField7Label, "customField7Label");
            this.customField7Label.Name = "customField7Label";
            // 
            // customField4Label
            // 
            resources.ApplyResources(this.customField4Label, "customField4Label");
            this.customField4Label.Name = "customField4Label";
            // 
            // customField6Label
            // 
            resources.ApplyResources(this.customField6Label, "customField6Label");
            this.customField6Label.Name = "customField6Label";
            // 
            // customField5Label
            // 
            resources.ApplyResources(this.customField5Label, "customField5Label");
            this.customField5Label.Name = "customField5Label";
            // 
            // dottedLine8
            // 
            resources.ApplyResources(this.dottedLine8, "dottedLine8");
            this.dottedLine8.Name = "dottedLine8";
            this.dottedLine8.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine8.TabStop = false;
            // 
            // panel9
            // 
            resources.ApplyResources(this.panel9, "panel9");
            this.panel9.Controls.Add(taxProfileIdLabel);
            this.panel9.Controls.Add(this.taxProfileIdComboBox);
            this.panel9.Controls.Add(this.taxExemptLabel);
            this.panel9.Controls.Add(this.taxExemptCheckBox);
            this.panel9.Controls.Add(this.tax2ExemptLabel);
            this.panel9.Controls.Add(this.tax2ExemptCheckBox);
            this.panel9.Name = "panel9";
            // 
            // taxProfileIdComboBox
            // 
            resources.ApplyResources(this.taxProfileIdComboBox, "taxProfileIdComboBox");
            this.taxProfileIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.customerBindingSource, "TaxProfile", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.taxProfileIdComboBox.DataSource = this.taxProfileBindingSource;
            this.taxProfileIdComboBox.DisplayMember = "Name";
            this.taxProfileIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.taxProfileIdComboBox.FormattingEnabled = true;
            this.taxProfileIdComboBox.Name = "taxProfileIdComboBox";
            this.taxProfileIdComboBox.ValueMember = "Id";
            // 
            // taxProfileBindingSource
            // 
            this.taxProfileBindingSource.DataSource = typeof(MelriVio.Data.TaxProfile);
            // 
            // dottedLabel2
            // 
            resources.ApplyResources(this.dottedLabel2, "dottedLabel2");
            this.dottedLabel2.Name = "dottedLabel2";
            this.dottedLabel2.TabStop = false;
            // 
            // panel11
            // 
            resources.ApplyResources(this.panel11, "panel11");
            this.panel11.Controls.Add(priceLevel1Label);
            this.panel11.Controls.Add(priceLevel4Label);
            this.panel11.Controls.Add(this.priceLevel1CheckBox);
            this.panel11.Controls.Add(this.priceLevel2CheckBox);
            this.panel11.Controls.Add(priceLevel2Label);
            this.panel11.Controls.Add(this.priceLevel4CheckBox);
            this.panel11.Controls.Add(this.priceLevel3CheckBox);
            this.panel11.Controls.Add(priceLevel3Label);
            this.panel11.Name = "panel11";
            // 
            // dottedLine6
            // 
            resources.ApplyResources(this.dottedLine6, "dottedLine6");
            this.dottedLine6.Name = "dottedLine6";
            this.dottedLine6.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine6.TabStop = false;
            // 
            // dottedLine5
            // 
            resources.ApplyResources(this.dottedLine5, "dottedLine5");
            this.dottedLine5.Name = "dottedLine5";
            this.dottedLine5.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine5.TabStop = false;
            // 
            // panel6
            // 
            resources.ApplyResources(this.panel6, "panel6");
            this.panel6.Controls.Add(this.maxBalanceLabel);
            this.panel6.Controls.Add(this.maxBalanceTextBox);
            this.panel6.Controls.Add(chargeCustomerLabel);
            this.panel6.Controls.Add(this.chargeCustomerCheckBox);
            this.panel6.Controls.Add(this.chargeInterestCheckBox);
            this.panel6.Controls.Add(chargeInterestLabel);
            this.panel6.Controls.Add(sendStatementLabel);
            this.panel6.Controls.Add(this.sendStatementCheckBox);
            this.panel6.Name = "panel6";
            // 
            // dottedLine4
            // 
            resources.ApplyResources(this.dottedLine4, "dottedLine4");
            this.dottedLine4.Name = "dottedLine4";
            this.dottedLine4.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.dottedLine4.TabStop = false;
            // 
            // dottedLabel1
            // 
            resources.ApplyResources(this.dottedLabel1, "dottedLabel1");
            this.dottedLabel1.Name = "dottedLabel1";
            this.dottedLabel1.TabStop = false;
            // 
            // panel10
            // 
            resources.ApplyResources(this.panel10, "panel10");
            this.panel10.Name = "panel10";
            // 
            // openPictureDialog
            // 
            resources.ApplyResources(this.openPictureDialog, "openPictureDialog");
            // 
            // nHunspellTextBoxExtender1
            // 
            this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
            this.nHunspellTextBoxExtender1.NumberofSuggestions = NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers.Four;
            this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
            this.nHunspellTextBoxExtender1.SpellAsYouType = true;
            // 
            // CustomerUserControl
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.panel7);
            this.Controls.Add(this.dottedLine2);
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.panel10);
            this.Controls.Add(this.panel4);
            this.Controls.Add(this.panel1);
            this.Name = "CustomerUserControl";
            this.Load += new System.EventHandler(this.CustomerUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.customerBindingSource)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.ordersTabPage.ResumeLayout(false);
            this.serviceItemsTabPage.ResumeLayout(false);
            this.appointmentsTabPage.ResumeLayout(false);
            this.salesHistoryTabPage.ResumeLayout(false);
            this.chargesTabPage.ResumeLayout(false);
            this.attachmentsTabPage.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.panel7.ResumeLayout(false);
            this.panel7.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel5.ResumeLayout(false);
            this.panel5.PerformLayout();
            this.panel12.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            this.panel8.ResumeLayout(false);
            this.panel8.PerformLayout();
            this.panel4.ResumeLayout(false);
            this.customFieldsPanel.ResumeLayout(false);
            this.customFieldsPanel.PerformLayout();
            this.panel9.ResumeLayout(false);
            this.panel9.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.taxProfileBindingSource)).EndInit();
            this.panel11.ResumeLayout(false);
            this.panel11.PerformLayout();
            this.panel6.ResumeLayout(false);
            this.panel6.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.BindingSource customerBindingSource;
        private System.Windows.Forms.TextBox lastNameTextBox;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.TextBox contactTextBox;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TextBox postalCodeTextBox;
        private System.Windows.Forms.TextBox countryTextBox;
        private System.Windows.Forms.TextBox provinceTextBox;
        private System.Windows.Forms.TextBox cityTextBox;
        private System.Windows.Forms.TextBox addressTextBox;
        private System.Windows.Forms.TextBox emailTextBox;
        private System.Windows.Forms.TextBox phone1TextBox;
        private System.Windows.Forms.CheckBox inactiveCheckBox;
        private System.Windows.Forms.CheckBox chargeInterestCheckBox;
        private System.Windows.Forms.CheckBox chargeCustomerCheckBox;
        private System.Windows.Forms.CheckBox taxExemptCheckBox;
        private System.Windows.Forms.CheckBox tax2ExemptCheckBox;
        private System.Windows.Forms.CheckBox sendStatementCheckBox;
        private System.Windows.Forms.CheckBox priceLevel4CheckBox;
        private System.Windows.Forms.CheckBox priceLevel3CheckBox;
        private System.Windows.Forms.CheckBox priceLevel2CheckBox;
        private System.Windows.Forms.CheckBox priceLevel1CheckBox;
        private System.Windows.Forms.TextBox maxBalanceTextBox;
        private System.Windows.Forms.TextBox phone3TextBox;
        private System.Windows.Forms.TextBox phone2TextBox;
        private System.Windows.Forms.TabPage ordersTabPage;
        private System.Windows.Forms.TextBox customField10TextBox;
        private System.Windows.Forms.TextBox customField9TextBox;
        private System.Windows.Forms.TextBox customField8TextBox;
        private System.Windows.Forms.TextBox customField7TextBox;
        private System.Windows.Forms.TextBox customField6TextBox;
        private System.Windows.Forms.TextBox customField5TextBox;
        private System.Windows.Forms.TextBox customField4TextBox;
        private System.Windows.Forms.TextBox customField3TextBox;
        private System.Windows.Forms.TextBox customField2TextBox;
        private System.Windows.Forms.TextBox customField1TextBox;
        private System.Windows.Forms.CheckBox showReminderCheckBox;
        private System.Windows.Forms.CheckBox showAlertCheckBox;
        private System.Windows.Forms.TextBox reminderTextBox;
        private System.Windows.Forms.TextBox defaultLabourTextBox;
        private System.Windows.Forms.TextBox alertTextBox;
        private System.Windows.Forms.TextBox idTextBox;
        private System.Windows.Forms.TabPage serviceItemsTabPage;
        private System.Windows.Forms.TabPage appointmentsTabPage;
        private AppointmentsUserControl appointmentsUserControl1;
        private System.Windows.Forms.ComboBox phone1TypeComboBox;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.ComboBox phone3TypeComboBox;
        private System.Windows.Forms.ComboBox phone2TypeComboBox;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel7;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.Panel panel8;
        private System.Windows.Forms.Panel customFieldsPanel;
        private OrderListUserControl orderListUserControl1;
        private ServiceItemListUserControl serviceItemListUserControl1;
        private DottedLine dottedLine2;
        private DottedLine dottedLine1;
        private DottedLine dottedLine6;
        private DottedLine dottedLine5;
        private DottedLine dottedLine4;
        private System.Windows.Forms.Panel panel10;
        private System.Windows.Forms.Panel panel11;
        private System.Windows.Forms.Label customField10Label;
        private System.Windows.Forms.Label customField1Label;
        private System.Windows.Forms.Label customField9Label;
        private System.Windows.Forms.Label customField2Label;
        private System.Windows.Forms.Label customField8Label;
        private System.Windows.Forms.Label customField3Label;
        private System.Windows.Forms.Label customField7Label;
        private System.Windows.Forms.Label customField4Label;
        private System.Windows.Forms.Label customField6Label;
        private System.Windows.Forms.Label customField5Label;
        private System.Windows.Forms.Label taxExemptLabel;
        private System.Windows.Forms.Label tax2ExemptLabel;
        private DottedLine dottedLine8;
        private System.Windows.Forms.Panel panel9;
        private System.Windows.Forms.TabPage chargesTabPage;
        private CustomerHistoryUserControl customerHistoryUserControl1;
        private DottedLabel dottedLabel2;
        private DottedLabel dottedLabel1;
        private System.Windows.Forms.TabPage salesHistoryTabPage;
        private CustomerSalesHistoryUserControl customerSalesHistoryUserControl1;
        private System.Windows.Forms.ComboBox taxProfileIdComboBox;
        private System.Windows.Forms.BindingSource taxProfileBindingSource;
        private System.Windows.Forms.Label maxBalanceLabel;
        private System.Windows.Forms.Panel panel12;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem changePictureToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.ToolStripMenuItem removePictureToolStripMenuItem;
        private System.Windows.Forms.OpenFileDialog openPictureDialog;
        private System.Windows.Forms.TabPage attachmentsTabPage;
        private AttachmentListUserControl attachmentListUserControl1;
        private System.Windows.Forms.ComboBox customerTypeComboBox;
        public System.Windows.Forms.TextBox firstNameTextBox;
        private System.Windows.Forms.TextBox nameTextBox;
        private System.Windows.Forms.Label nameLabel;
        private System.Windows.Forms.Label firstNameLabel;
        private System.Windows.Forms.Label lastNameLabel;
        private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;
    }
}
