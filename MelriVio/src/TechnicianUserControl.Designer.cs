namespace MelriVio
{
    partial class TechnicianUserControl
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
            System.Windows.Forms.Label inactiveLabel;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TechnicianUserControl));
            this.technicianBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.customField1Label = new System.Windows.Forms.Label();
            this.customField2Label = new System.Windows.Forms.Label();
            this.customField3Label = new System.Windows.Forms.Label();
            this.customField4Label = new System.Windows.Forms.Label();
            this.customField5Label = new System.Windows.Forms.Label();
            this.averageHoursPerDayTextBox = new System.Windows.Forms.TextBox();
            this.averageHourlyRateTextBox = new System.Windows.Forms.TextBox();
            this.inactiveCheckBox = new System.Windows.Forms.CheckBox();
            this.customFieldsPanel = new System.Windows.Forms.Panel();
            this.customField1TextBox = new System.Windows.Forms.TextBox();
            this.customField2TextBox = new System.Windows.Forms.TextBox();
            this.customField3TextBox = new System.Windows.Forms.TextBox();
            this.customField4TextBox = new System.Windows.Forms.TextBox();
            this.customField5TextBox = new System.Windows.Forms.TextBox();
            this.panel5 = new System.Windows.Forms.Panel();
            this.postalCodeTextBox = new System.Windows.Forms.TextBox();
            this.addressTextBox = new System.Windows.Forms.TextBox();
            this.cityTextBox = new System.Windows.Forms.TextBox();
            this.countryTextBox = new System.Windows.Forms.TextBox();
            this.provinceTextBox = new System.Windows.Forms.TextBox();
            this.panel4 = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.phone3TypeComboBox = new System.Windows.Forms.ComboBox();
            this.phone2TypeComboBox = new System.Windows.Forms.ComboBox();
            this.phone1TypeComboBox = new System.Windows.Forms.ComboBox();
            this.phone1TextBox = new System.Windows.Forms.TextBox();
            this.phone3TextBox = new System.Windows.Forms.TextBox();
            this.phone2TextBox = new System.Windows.Forms.TextBox();
            this.dottedLine1 = new DottedLine();
            this.panel6 = new System.Windows.Forms.Panel();
            this.panel8 = new System.Windows.Forms.Panel();
            this.textBox14 = new System.Windows.Forms.TextBox();
            this.emailTextBox = new System.Windows.Forms.TextBox();
            this.contactTextBox = new System.Windows.Forms.TextBox();
            this.nameTextBox = new System.Windows.Forms.TextBox();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.changePictureToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.removePictureToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.panel7 = new System.Windows.Forms.Panel();
            this.dottedLine4 = new DottedLine();
            this.ratePanel = new System.Windows.Forms.Panel();
            this.rateDottedLine = new DottedLine();
            this.dottedLabel1 = new DottedLabel();
            this.appointmentsUserControl1 = new AppointmentsUserControl();
            this.panel1 = new System.Windows.Forms.Panel();
            this.panel2 = new System.Windows.Forms.Panel();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.openPictureDialog = new System.Windows.Forms.OpenFileDialog();
            this.colorDialog1 = new System.Windows.Forms.ColorDialog();
            inactiveLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label averageHourlyRateLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label averageHoursPerDayLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label6 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label7 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label8 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label9 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label10 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label11 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label12 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label13 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label14 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label15 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label16 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label17 = new System.Windows.Forms.Label();
            System.Windows.Forms.Label label1 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.technicianBindingSource)).BeginInit();
            this.customFieldsPanel.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel6.SuspendLayout();
            this.contextMenuStrip1.SuspendLayout();
            this.panel7.SuspendLayout();
            this.ratePanel.SuspendLayout();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // inactiveLabel
            // 
            resources.ApplyResources(inactiveLabel, "inactiveLabel");
            inactiveLabel.Name = "inactiveLabel";
            // 
            // averageHourlyRateLabel
            // 
            resources.ApplyResources(averageHourlyRateLabel, "averageHourlyRateLabel");
            averageHourlyRateLabel.Name = "averageHourlyRateLabel";
            // 
            // averageHoursPerDayLabel
            // 
            resources.ApplyResources(averageHoursPerDayLabel, "averageHoursPerDayLabel");
            averageHoursPerDayLabel.Name = "averageHoursPerDayLabel";
            // 
            // label6
            // 
            resources.ApplyResources(label6, "label6");
            label6.Name = "label6";
            // 
            // label7
            // 
            resources.ApplyResources(label7, "label7");
            label7.Name = "label7";
            // 
            // label8
            // 
            resources.ApplyResources(label8, "label8");
            label8.Name = "label8";
            // 
            // label9
            // 
            resources.ApplyResources(label9, "label9");
            label9.Name = "label9";
            // 
            // label10
            // 
            resources.ApplyResources(label10, "label10");
            label10.Name = "label10";
            // 
            // label11
            // 
            resources.ApplyResources(label11, "label11");
            label11.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone3Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            label11.Name = "label11";
            // 
            // technicianBindingSource
            // 
            this.technicianBindingSource.DataSource = typeof(MelriVio.Data.Technician);
            this.technicianBindingSource.CurrentItemChanged += new System.EventHandler(this.technicianBindingSource_CurrentItemChanged);
            // 
            // label12
            // 
            resources.ApplyResources(label12, "label12");
            label12.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone1Type", true));
            label12.Name = "label12";
            // 
            // label13
            // 
            resources.ApplyResources(label13, "label13");
            label13.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone2Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            label13.Name = "label13";
            // 
            // label14
            // 
            resources.ApplyResources(label14, "label14");
            label14.Name = "label14";
            // 
            // label15
            // 
            resources.ApplyResources(label15, "label15");
            label15.Name = "label15";
            // 
            // label16
            // 
            resources.ApplyResources(label16, "label16");
            label16.Name = "label16";
            // 
            // label17
            // 
            resources.ApplyResources(label17, "label17");
            label17.Name = "label17";
            // 
            // label1
            // 
            resources.ApplyResources(label1, "label1");
            label1.Name = "label1";
            // 
            // customField1Label
            // 
            resources.ApplyResources(this.customField1Label, "customField1Label");
            this.customField1Label.Name = "customField1Label";
            // 
            // customField2Label
            // 
            resources.ApplyResources(this.customField2Label, "customField2Label");
            this.customField2Label.Name = "customField2Label";
            // 
            // customField3Label
            // 
            resources.ApplyResources(this.customField3Label, "customField3Label");
            this.customField3Label.Name = "customField3Label";
            // 
            // customField4Label
            // 
            resources.ApplyResources(this.customField4Label, "customField4Label");
            this.customField4Label.Name = "customField4Label";
            // 
            // customField5Label
            // 
            resources.ApplyResources(this.customField5Label, "customField5Label");
            this.customField5Label.Name = "customField5Label";
            // 
            // averageHoursPerDayTextBox
            // 
            resources.ApplyResources(this.averageHoursPerDayTextBox, "averageHoursPerDayTextBox");
            this.averageHoursPerDayTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "AverageHoursPerDay", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.averageHoursPerDayTextBox.Name = "averageHoursPerDayTextBox";
            // 
            // averageHourlyRateTextBox
            // 
            resources.ApplyResources(this.averageHourlyRateTextBox, "averageHourlyRateTextBox");
            this.averageHourlyRateTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "AverageHourlyRate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.averageHourlyRateTextBox.Name = "averageHourlyRateTextBox";
            // 
            // inactiveCheckBox
            // 
            resources.ApplyResources(this.inactiveCheckBox, "inactiveCheckBox");
            this.inactiveCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.technicianBindingSource, "Inactive", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.inactiveCheckBox.Name = "inactiveCheckBox";
            this.inactiveCheckBox.UseVisualStyleBackColor = true;
            // 
            // customFieldsPanel
            // 
            resources.ApplyResources(this.customFieldsPanel, "customFieldsPanel");
            this.customFieldsPanel.Controls.Add(this.customField1Label);
            this.customFieldsPanel.Controls.Add(this.customField1TextBox);
            this.customFieldsPanel.Controls.Add(this.customField2TextBox);
            this.customFieldsPanel.Controls.Add(this.customField2Label);
            this.customFieldsPanel.Controls.Add(this.customField3TextBox);
            this.customFieldsPanel.Controls.Add(this.customField3Label);
            this.customFieldsPanel.Controls.Add(this.customField4TextBox);
            this.customFieldsPanel.Controls.Add(this.customField4Label);
            this.customFieldsPanel.Controls.Add(this.customField5Label);
            this.customFieldsPanel.Controls.Add(this.customField5TextBox);
            this.customFieldsPanel.Name = "customFieldsPanel";
            // 
            // customField1TextBox
            // 
            resources.ApplyResources(this.customField1TextBox, "customField1TextBox");
            this.customField1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "CustomField1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField1TextBox.Name = "customField1TextBox";
            // 
            // customField2TextBox
            // 
            resources.ApplyResources(this.customField2TextBox, "customField2TextBox");
            this.customField2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "CustomField2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField2TextBox.Name = "customField2TextBox";
            // 
            // customField3TextBox
            // 
            resources.ApplyResources(this.customField3TextBox, "customField3TextBox");
            this.customField3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "CustomField3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField3TextBox.Name = "customField3TextBox";
            // 
            // customField4TextBox
            // 
            resources.ApplyResources(this.customField4TextBox, "customField4TextBox");
            this.customField4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "CustomField4", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField4TextBox.Name = "customField4TextBox";
            // 
            // customField5TextBox
            // 
            resources.ApplyResources(this.customField5TextBox, "customField5TextBox");
            this.customField5TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "CustomField5", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.customField5TextBox.Name = "customField5TextBox";
            // 
            // panel5
            // 
            resources.ApplyResources(this.panel5, "panel5");
            this.panel5.Controls.Add(label6);
            this.panel5.Controls.Add(label7);
            this.panel5.Controls.Add(this.postalCodeTextBox);
            this.panel5.Controls.Add(this.addressTextBox);
            this.panel5.Controls.Add(label8);
            this.panel5.Controls.Add(this.cityTextBox);
            this.panel5.Controls.Add(this.countryTextBox);
            this.panel5.Controls.Add(label9);
            this.panel5.Controls.Add(label10);
            this.panel5.Controls.Add(this.provinceTextBox);
            this.panel5.Name = "panel5";
            // 
            // postalCodeTextBox
            // 
            resources.ApplyResources(this.postalCodeTextBox, "postalCodeTextBox");
            this.postalCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
            this.postalCodeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "PostalCode", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.postalCodeTextBox.Name = "postalCodeTextBox";
            // 
            // addressTextBox
            // 
            resources.ApplyResources(this.addressTextBox, "addressTextBox");
            this.addressTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Address", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.addressTextBox.Name = "addressTextBox";
            // 
            // cityTextBox
            // 
            resources.ApplyResources(this.cityTextBox, "cityTextBox");
            this.cityTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "City", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.cityTextBox.Name = "cityTextBox";
            // 
            // countryTextBox
            // 
            resources.ApplyResources(this.countryTextBox, "countryTextBox");
            this.countryTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Country", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.countryTextBox.Name = "countryTextBox";
            // 
            // provinceTextBox
            // 
            resources.ApplyResources(this.provinceTextBox, "provinceTextBox");
            this.provinceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Province", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.provinceTextBox.Name = "provinceTextBox";
            // 
            // panel4
            // 
            resources.ApplyResources(this.panel4, "panel4");
            this.panel4.Name = "panel4";
            // 
            // panel3
            // 
            resources.ApplyResources(this.panel3, "panel3");
            this.panel3.Controls.Add(this.phone3TypeComboBox);
            this.panel3.Controls.Add(this.phone2TypeComboBox);
            this.panel3.Controls.Add(this.phone1TypeComboBox);
            this.panel3.Controls.Add(this.phone1TextBox);
            this.panel3.Controls.Add(label11);
            this.panel3.Controls.Add(label12);
            this.panel3.Controls.Add(this.phone3TextBox);
            this.panel3.Controls.Add(this.phone2TextBox);
            this.panel3.Controls.Add(label13);
            this.panel3.Name = "panel3";
            // 
            // phone3TypeComboBox
            // 
            resources.ApplyResources(this.phone3TypeComboBox, "phone3TypeComboBox");
            this.phone3TypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone3Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone3TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.phone3TypeComboBox.DropDownWidth = 60;
            this.phone3TypeComboBox.FormattingEnabled = true;
            this.phone3TypeComboBox.Items.AddRange(new object[] {
            resources.GetString("phone3TypeComboBox.Items"),
            resources.GetString("phone3TypeComboBox.Items1"),
            resources.GetString("phone3TypeComboBox.Items2")});
            this.phone3TypeComboBox.Name = "phone3TypeComboBox";
            // 
            // phone2TypeComboBox
            // 
            resources.ApplyResources(this.phone2TypeComboBox, "phone2TypeComboBox");
            this.phone2TypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone2Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone2TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.phone2TypeComboBox.DropDownWidth = 60;
            this.phone2TypeComboBox.FormattingEnabled = true;
            this.phone2TypeComboBox.Items.AddRange(new object[] {
            resources.GetString("phone2TypeComboBox.Items"),
            resources.GetString("phone2TypeComboBox.Items1"),
            resources.GetString("phone2TypeComboBox.Items2")});
            this.phone2TypeComboBox.Name = "phone2TypeComboBox";
            // 
            // phone1TypeComboBox
            // 
            resources.ApplyResources(this.phone1TypeComboBox, "phone1TypeComboBox");
            this.phone1TypeComboBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone1Type", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone1TypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.phone1TypeComboBox.DropDownWidth = 60;
            this.phone1TypeComboBox.FormattingEnabled = true;
            this.phone1TypeComboBox.Items.AddRange(new object[] {
            resources.GetString("phone1TypeComboBox.Items"),
            resources.GetString("phone1TypeComboBox.Items1"),
            resources.GetString("phone1TypeComboBox.Items2")});
            this.phone1TypeComboBox.Name = "phone1TypeComboBox";
            // 
            // phone1TextBox
            // 
            resources.ApplyResources(this.phone1TextBox, "phone1TextBox");
            this.phone1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone1TextBox.Name = "phone1TextBox";
            // 
            // phone3TextBox
            // 
            resources.ApplyResources(this.phone3TextBox, "phone3TextBox");
            this.phone3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone3TextBox.Name = "phone3TextBox";
            // 
            // phone2TextBox
            // 
            resources.ApplyResources(this.phone2TextBox, "phone2TextBox");
            this.phone2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Phone2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone2TextBox.Name = "phone2TextBox";
            // 
            // dottedLine1
            // 
            resources.ApplyResources(this.dottedLine1, "dottedLine1");
            ((System.Windows.Forms.Control)this.dottedLine1).Name = "dottedLine1";
            this.dottedLine1.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // panel6
            // 
            resources.ApplyResources(this.panel6, "panel6");
            this.panel6.Controls.Add(this.panel8);
            this.panel6.Controls.Add(label1);
            this.panel6.Controls.Add(label14);
            this.panel6.Controls.Add(this.textBox14);
            this.panel6.Controls.Add(label15);
            this.panel6.Controls.Add(this.emailTextBox);
            this.panel6.Controls.Add(label16);
            this.panel6.Controls.Add(this.contactTextBox);
            this.panel6.Controls.Add(inactiveLabel);
            this.panel6.Controls.Add(label17);
            this.panel6.Controls.Add(this.inactiveCheckBox);
            this.panel6.Controls.Add(this.nameTextBox);
            this.panel6.Name = "panel6";
            // 
            // panel8
            // 
            resources.ApplyResources(this.panel8, "panel8");
            this.panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel8.Cursor = System.Windows.Forms.Cursors.Hand;
            this.panel8.DataBindings.Add(new System.Windows.Forms.Binding("BackColor", this.technicianBindingSource, "Color", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.panel8.Name = "panel8";
            this.panel8.Click += new System.EventHandler(this.panel8_Click);
            // 
            // textBox14
            // 
            resources.ApplyResources(this.textBox14, "textBox14");
            this.textBox14.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Id", true));
            this.textBox14.Name = "textBox14";
            this.textBox14.ReadOnly = true;
            this.textBox14.TabStop = false;
            // 
            // emailTextBox
            // 
            resources.ApplyResources(this.emailTextBox, "emailTextBox");
            this.emailTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Email", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.emailTextBox.Name = "emailTextBox";
            // 
            // contactTextBox
            // 
            resources.ApplyResources(this.contactTextBox, "contactTextBox");
            this.contactTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Contact", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.contactTextBox.Name = "contactTextBox";
            // 
            // nameTextBox
            // 
            resources.ApplyResources(this.nameTextBox, "nameTextBox");
            this.nameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.technicianBindingSource, "Name", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.nameTextBox.Name = "nameTextBox";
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
            // panel7
            // 
            resources.ApplyResources(this.panel7, "panel7");
            this.panel7.Controls.Add(this.customFieldsPanel);
            this.panel7.Controls.Add(this.dottedLine4);
            this.panel7.Controls.Add(this.ratePanel);
            this.panel7.Controls.Add(this.rateDottedLine);
            this.panel7.Controls.Add(this.panel3);
            this.panel7.Controls.Add(this.dottedLabel1);
            this.panel7.Name = "panel7";
            // 
            // dottedLine4
            // 
            resources.ApplyResources(this.dottedLine4, "dottedLine4");
            ((System.Windows.Forms.Control)this.dottedLine4).Name = "dottedLine4";
            this.dottedLine4.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // ratePanel
            // 
            resources.ApplyResources(this.ratePanel, "ratePanel");
            this.ratePanel.Controls.Add(averageHoursPerDayLabel);
            this.ratePanel.Controls.Add(this.averageHourlyRateTextBox);
            this.ratePanel.Controls.Add(this.averageHoursPerDayTextBox);
            this.ratePanel.Controls.Add(averageHourlyRateLabel);
            this.ratePanel.Name = "ratePanel";
            // 
            // rateDottedLine
            // 
            resources.ApplyResources(this.rateDottedLine, "rateDottedLine");
            ((System.Windows.Forms.Control)this.rateDottedLine).Name = "rateDottedLine";
            this.rateDottedLine.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // dottedLabel1
            // 
            resources.ApplyResources(this.dottedLabel1, "dottedLabel1");
            this.dottedLabel1.Name = "dottedLabel1";
            // 
            // appointmentsUserControl1
            // 
            resources.ApplyResources(this.appointmentsUserControl1, "appointmentsUserControl1");
            this.appointmentsUserControl1.ActiveFilter = ActiveFilter.Active;
            this.appointmentsUserControl1.BackColor = System.Drawing.Color.FromArgb(233, 237, 241);
            this.appointmentsUserControl1.FindString = null;
            this.appointmentsUserControl1.Name = "appointmentsUserControl1";
            // 
            // panel1
            // 
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Controls.Add(this.panel5);
            this.panel1.Controls.Add(this.panel2);
            this.panel1.Name = "panel1";
            // 
            // panel2
            // 
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Controls.Add(this.pictureBox1);
            this.panel2.Name = "panel2";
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
            // openPictureDialog
            // 
            resources.ApplyResources(this.openPictureDialog, "openPictureDialog");
            // 
            // TechnicianUserControl
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.appointmentsUserControl1);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.dottedLine1);
            this.Controls.Add(this.panel4);
            this.Controls.Add(this.panel7);
            this.Controls.Add(this.panel6);
            this.Name = "TechnicianUserControl";
            this.Load += new System.EventHandler(this.TechnicianUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.technicianBindingSource)).EndInit();
            this.customFieldsPanel.ResumeLayout(false);
            this.customFieldsPanel.PerformLayout();
            this.panel5.ResumeLayout(false);
            this.panel5.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panel6.ResumeLayout(false);
            this.panel6.PerformLayout();
            this.contextMenuStrip1.ResumeLayout(false);
            this.panel7.ResumeLayout(false);
            this.ratePanel.ResumeLayout(false);
            this.ratePanel.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.BindingSource technicianBindingSource;
        private System.Windows.Forms.CheckBox inactiveCheckBox;
        private System.Windows.Forms.TextBox averageHoursPerDayTextBox;
        private System.Windows.Forms.TextBox averageHourlyRateTextBox;
        private System.Windows.Forms.Panel customFieldsPanel;
        private System.Windows.Forms.TextBox customField1TextBox;
        private System.Windows.Forms.TextBox customField2TextBox;
        private System.Windows.Forms.TextBox customField3TextBox;
        private System.Windows.Forms.TextBox customField4TextBox;
        private System.Windows.Forms.TextBox customField5TextBox;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.TextBox postalCodeTextBox;
        private System.Windows.Forms.TextBox addressTextBox;
        private System.Windows.Forms.TextBox cityTextBox;
        private System.Windows.Forms.TextBox countryTextBox;
        private System.Windows.Forms.TextBox provinceTextBox;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.ComboBox phone3TypeComboBox;
        private System.Windows.Forms.ComboBox phone2TypeComboBox;
        private System.Windows.Forms.ComboBox phone1TypeComboBox;
        private System.Windows.Forms.TextBox phone1TextBox;
        private System.Windows.Forms.TextBox phone3TextBox;
        private System.Windows.Forms.TextBox phone2TextBox;
        private DottedLine dottedLine1;
        private System.Windows.Forms.Panel panel6;
        private System.Windows.Forms.TextBox textBox14;
        private System.Windows.Forms.TextBox emailTextBox;
        private System.Windows.Forms.TextBox contactTextBox;
        private System.Windows.Forms.TextBox nameTextBox;
        private System.Windows.Forms.Panel panel7;
        private DottedLine dottedLine4;
        private System.Windows.Forms.Panel ratePanel;
        private DottedLine rateDottedLine;
        private System.Windows.Forms.Label customField1Label;
        private System.Windows.Forms.Label customField2Label;
        private System.Windows.Forms.Label customField3Label;
        private System.Windows.Forms.Label customField4Label;
        private System.Windows.Forms.Label customField5Label;
        private DottedLabel dottedLabel1;
        private AppointmentsUserControl appointmentsUserControl1;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.OpenFileDialog openPictureDialog;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem removePictureToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem changePictureToolStripMenuItem;
        private System.Windows.Forms.ToolStripSeparator toolStripSeparator1;
        private System.Windows.Forms.Panel panel8;
        private System.Windows.Forms.ColorDialog colorDialog1;
    }
}
