namespace MelriVio
{
    partial class OptionsGeneralUserControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.BindingSource siteBindingSource;
        private System.Windows.Forms.BindingSource labourSalesCategoryBindingSource;
        private System.Windows.Forms.BindingSource taxProfileBindingSource;
        private System.Windows.Forms.Panel generalPanel;
        private System.Windows.Forms.Panel panel41;
        private System.Windows.Forms.Button resourcesButton;
        private System.Windows.Forms.Panel panel40;
        private System.Windows.Forms.Panel panel36;
        private System.Windows.Forms.ComboBox defaultTaxProfileIdComboBox;
        private System.Windows.Forms.ComboBox defaultSalesCategoryIdComboBox;
        private System.Windows.Forms.Panel panel39;
        private System.Windows.Forms.Panel panel37;
        private System.Windows.Forms.TextBox textBox1;
        private System.Windows.Forms.TextBox defaultGrossMarginTextBox;
        private System.Windows.Forms.TextBox defaultInterestRateTextBox;
        private System.Windows.Forms.TextBox defaultMarkupStockTextBox;
        private System.Windows.Forms.Panel panel32;
        private System.Windows.Forms.Panel panel38;
        private System.Windows.Forms.TextBox defaultCountryTextBox;
        private System.Windows.Forms.TextBox defaultProvinceTextBox;
        private System.Windows.Forms.Panel panel33;
        private System.Windows.Forms.Label label18;
        private System.Windows.Forms.Panel panel34;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.Panel panel35;
        private System.Windows.Forms.PictureBox pictureBox6;
        private System.Windows.Forms.ComboBox comboBox1;
        private System.Windows.Forms.ComboBox comboBox2;
        private System.Windows.Forms.BindingSource partsSalesCategoryBindingSource;
        private System.Windows.Forms.BindingSource feesSalesCategoryBindingSource;
        private System.Windows.Forms.Button documentTypesButton;
        private System.Windows.Forms.Button disclaimersButton;
        private System.Windows.Forms.ComboBox comboBox3;
        private System.Windows.Forms.BindingSource discountSalesCategoryBindingSource;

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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.Label defaultTaxProfileIdLabel;
            System.Windows.Forms.Label defaultSalesCategoryIdLabel;
            System.Windows.Forms.Label label4;
            System.Windows.Forms.Label defaultGrossMarginLabel;
            System.Windows.Forms.Label defaultInterestRateLabel;
            System.Windows.Forms.Label defaultMarkupStockLabel;
            System.Windows.Forms.Label defaultProvinceLabel;
            System.Windows.Forms.Label defaultCountryLabel;
            System.Windows.Forms.Label label1;
            System.Windows.Forms.Label label2;
            System.Windows.Forms.Label label3;
            System.Windows.Forms.Label label5;
            System.Windows.Forms.Label label6;
            System.Windows.Forms.Label label7;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(OptionsGeneralUserControl));
            this.siteBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.labourSalesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.taxProfileBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.generalPanel = new System.Windows.Forms.Panel();
            this.panel41 = new System.Windows.Forms.Panel();
            this.disclaimersButton = new System.Windows.Forms.Button();
            this.documentTypesButton = new System.Windows.Forms.Button();
            this.resourcesButton = new System.Windows.Forms.Button();
            this.defaultTaxProfileIdComboBox = new System.Windows.Forms.ComboBox();
            this.panel40 = new System.Windows.Forms.Panel();
            this.panel36 = new System.Windows.Forms.Panel();
            this.comboBox3 = new System.Windows.Forms.ComboBox();
            this.discountSalesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.comboBox2 = new System.Windows.Forms.ComboBox();
            this.feesSalesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.comboBox1 = new System.Windows.Forms.ComboBox();
            this.partsSalesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.defaultSalesCategoryIdComboBox = new System.Windows.Forms.ComboBox();
            this.panel39 = new System.Windows.Forms.Panel();
            this.panel37 = new System.Windows.Forms.Panel();
            this.textBox1 = new System.Windows.Forms.TextBox();
            this.defaultGrossMarginTextBox = new System.Windows.Forms.TextBox();
            this.defaultInterestRateTextBox = new System.Windows.Forms.TextBox();
            this.defaultMarkupStockTextBox = new System.Windows.Forms.TextBox();
            this.panel32 = new System.Windows.Forms.Panel();
            this.panel38 = new System.Windows.Forms.Panel();
            this.defaultCountryTextBox = new System.Windows.Forms.TextBox();
            this.defaultProvinceTextBox = new System.Windows.Forms.TextBox();
            this.panel33 = new System.Windows.Forms.Panel();
            this.label18 = new System.Windows.Forms.Label();
            this.panel34 = new System.Windows.Forms.Panel();
            this.label19 = new System.Windows.Forms.Label();
            this.panel35 = new System.Windows.Forms.Panel();
            this.pictureBox6 = new System.Windows.Forms.PictureBox();
            defaultTaxProfileIdLabel = new System.Windows.Forms.Label();
            defaultSalesCategoryIdLabel = new System.Windows.Forms.Label();
            label4 = new System.Windows.Forms.Label();
            defaultGrossMarginLabel = new System.Windows.Forms.Label();
            defaultInterestRateLabel = new System.Windows.Forms.Label();
            defaultMarkupStockLabel = new System.Windows.Forms.Label();
            defaultProvinceLabel = new System.Windows.Forms.Label();
            defaultCountryLabel = new System.Windows.Forms.Label();
            label1 = new System.Windows.Forms.Label();
            label2 = new System.Windows.Forms.Label();
            label3 = new System.Windows.Forms.Label();
            label5 = new System.Windows.Forms.Label();
            label6 = new System.Windows.Forms.Label();
            label7 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.siteBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.labourSalesCategoryBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.taxProfileBindingSource)).BeginInit();
            this.generalPanel.SuspendLayout();
            this.panel41.SuspendLayout();
            this.panel36.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.discountSalesCategoryBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.feesSalesCategoryBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.partsSalesCategoryBindingSource)).BeginInit();
            this.panel37.SuspendLayout();
            this.panel38.SuspendLayout();
            this.panel33.SuspendLayout();
            this.panel34.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox6)).BeginInit();
            this.SuspendLayout();
            // 
            // defaultTaxProfileIdLabel
            // 
            resources.ApplyResources(defaultTaxProfileIdLabel, "defaultTaxProfileIdLabel");
            defaultTaxProfileIdLabel.Name = "defaultTaxProfileIdLabel";
            // 
            // defaultSalesCategoryIdLabel
            // 
            resources.ApplyResources(defaultSalesCategoryIdLabel, "defaultSalesCategoryIdLabel");
            defaultSalesCategoryIdLabel.Name = "defaultSalesCategoryIdLabel";
            // 
            // label4
            // 
            resources.ApplyResources(label4, "label4");
            label4.Name = "label4";
            // 
            // defaultGrossMarginLabel
            // 
            resources.ApplyResources(defaultGrossMarginLabel, "defaultGrossMarginLabel");
            defaultGrossMarginLabel.Name = "defaultGrossMarginLabel";
            // 
            // defaultInterestRateLabel
            // 
            resources.ApplyResources(defaultInterestRateLabel, "defaultInterestRateLabel");
            defaultInterestRateLabel.Name = "defaultInterestRateLabel";
            // 
            // defaultMarkupStockLabel
            // 
            resources.ApplyResources(defaultMarkupStockLabel, "defaultMarkupStockLabel");
            defaultMarkupStockLabel.Name = "defaultMarkupStockLabel";
            // 
            // defaultProvinceLabel
            // 
            resources.ApplyResources(defaultProvinceLabel, "defaultProvinceLabel");
            defaultProvinceLabel.Name = "defaultProvinceLabel";
            // 
            // defaultCountryLabel
            // 
            resources.ApplyResources(defaultCountryLabel, "defaultCountryLabel");
            defaultCountryLabel.Name = "defaultCountryLabel";
            // 
            // label1
            // 
            resources.ApplyResources(label1, "label1");
            label1.Name = "label1";
            // 
            // label2
            // 
            resources.ApplyResources(label2, "label2");
            label2.Name = "label2";
            // 
            // label3
            // 
            resources.ApplyResources(label3, "label3");
            label3.Name = "label3";
            // 
            // label5
            // 
            resources.ApplyResources(label5, "label5");
            label5.Name = "label5";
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
            // siteBindingSource
            // 
            this.siteBindingSource.DataSource = typeof(MelriVio.Data.Site);
            // 
            // labourSalesCategoryBindingSource
            // 
            this.labourSalesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
            // 
            // taxProfileBindingSource
            // 
            this.taxProfileBindingSource.DataSource = typeof(MelriVio.Data.TaxProfile);
            // 
            // generalPanel
            // 
            resources.ApplyResources(this.generalPanel, "generalPanel");
            this.generalPanel.Controls.Add(this.panel41);
            this.generalPanel.Controls.Add(this.panel40);
            this.generalPanel.Controls.Add(this.panel36);
            this.generalPanel.Controls.Add(this.panel39);
            this.generalPanel.Controls.Add(this.panel37);
            this.generalPanel.Controls.Add(this.panel32);
            this.generalPanel.Controls.Add(this.panel38);
            this.generalPanel.Controls.Add(this.panel33);
            this.generalPanel.Controls.Add(this.panel34);
            this.generalPanel.Name = "generalPanel";
            // 
            // panel41
            // 
            resources.ApplyResources(this.panel41, "panel41");
            this.panel41.Controls.Add(label6);
            this.panel41.Controls.Add(this.disclaimersButton);
            this.panel41.Controls.Add(label5);
            this.panel41.Controls.Add(this.documentTypesButton);
            this.panel41.Controls.Add(label2);
            this.panel41.Controls.Add(this.resourcesButton);
            this.panel41.Controls.Add(defaultTaxProfileIdLabel);
            this.panel41.Controls.Add(this.defaultTaxProfileIdComboBox);
            this.panel41.Name = "panel41";
            // 
            // disclaimersButton
            // 
            resources.ApplyResources(this.disclaimersButton, "disclaimersButton");
            this.disclaimersButton.Name = "disclaimersButton";
            this.disclaimersButton.UseVisualStyleBackColor = true;
            this.disclaimersButton.Click += new System.EventHandler(this.disclaimersButton_Click);
            // 
            // documentTypesButton
            // 
            resources.ApplyResources(this.documentTypesButton, "documentTypesButton");
            this.documentTypesButton.Name = "documentTypesButton";
            this.documentTypesButton.UseVisualStyleBackColor = true;
            this.documentTypesButton.Click += new System.EventHandler(this.documentTypesButton_Click);
            // 
            // resourcesButton
            // 
            resources.ApplyResources(this.resourcesButton, "resourcesButton");
            this.resourcesButton.Name = "resourcesButton";
            this.resourcesButton.UseVisualStyleBackColor = true;
            this.resourcesButton.Click += new System.EventHandler(this.resourcesButton_Click);
            // 
            // defaultTaxProfileIdComboBox
            // 
            resources.ApplyResources(this.defaultTaxProfileIdComboBox, "defaultTaxProfileIdComboBox");
            this.defaultTaxProfileIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.siteBindingSource, "Setting.TaxProfile", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.defaultTaxProfileIdComboBox.DataSource = this.taxProfileBindingSource;
            this.defaultTaxProfileIdComboBox.DisplayMember = "Name";
            this.defaultTaxProfileIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.defaultTaxProfileIdComboBox.FormattingEnabled = true;
            this.defaultTaxProfileIdComboBox.Name = "defaultTaxProfileIdComboBox";
            this.defaultTaxProfileIdComboBox.ValueMember = "Id";
            // 
            // panel40
            // 
            resources.ApplyResources(this.panel40, "panel40");
            this.panel40.BackColor = System.Drawing.SystemColors.ControlLight;
            this.panel40.Name = "panel40";
            // 
            // panel36
            // 
            resources.ApplyResources(this.panel36, "panel36");
            this.panel36.Controls.Add(this.comboBox3);
            this.panel36.Controls.Add(label7);
            this.panel36.Controls.Add(label3);
            this.panel36.Controls.Add(this.comboBox2);
            this.panel36.Controls.Add(label1);
            this.panel36.Controls.Add(this.comboBox1);
            this.panel36.Controls.Add(defaultSalesCategoryIdLabel);
            this.panel36.Controls.Add(this.defaultSalesCategoryIdComboBox);
            this.panel36.Name = "panel36";
            // 
            // comboBox3
            // 
            resources.ApplyResources(this.comboBox3, "comboBox3");
            this.comboBox3.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.siteBindingSource, "Setting.DiscountSalesCategory", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.comboBox3.DataSource = this.discountSalesCategoryBindingSource;
            this.comboBox3.DisplayMember = "Name";
            this.comboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBox3.FormattingEnabled = true;
            this.comboBox3.Name = "comboBox3";
            this.comboBox3.ValueMember = "Id";
            // 
            // discountSalesCategoryBindingSource
            // 
            this.discountSalesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
            // 
            // comboBox2
            // 
            resources.ApplyResources(this.comboBox2, "comboBox2");
            this.comboBox2.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.siteBindingSource, "Setting.FeeSalesCategory", true));
            this.comboBox2.DataSource = this.feesSalesCategoryBindingSource;
            this.comboBox2.DisplayMember = "Name";
            this.comboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBox2.FormattingEnabled = true;
            this.comboBox2.Name = "comboBox2";
            this.comboBox2.ValueMember = "Id";
            // 
            // feesSalesCategoryBindingSource
            // 
            this.feesSalesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
            // 
            // comboBox1
            // 
            resources.ApplyResources(this.comboBox1, "comboBox1");
            this.comboBox1.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.siteBindingSource, "Setting.PartSalesCategory", true));
            this.comboBox1.DataSource = this.partsSalesCategoryBindingSource;
            this.comboBox1.DisplayMember = "Name";
            this.comboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBox1.FormattingEnabled = true;
            this.comboBox1.Name = "comboBox1";
            this.comboBox1.ValueMember = "Id";
            // 
            // partsSalesCategoryBindingSource
            // 
            this.partsSalesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
            // 
            // defaultSalesCategoryIdComboBox
            // 
            resources.ApplyResources(this.defaultSalesCategoryIdComboBox, "defaultSalesCategoryIdComboBox");
            this.defaultSalesCategoryIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.siteBindingSource, "Setting.LabourSalesCategory", true));
            this.defaultSalesCategoryIdComboBox.DataSource = this.labourSalesCategoryBindingSource;
            this.defaultSalesCategoryIdComboBox.DisplayMember = "Name";
            this.defaultSalesCategoryIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.defaultSalesCategoryIdComboBox.FormattingEnabled = true;
            this.defaultSalesCategoryIdComboBox.Name = "defaultSalesCategoryIdComboBox";
            this.defaultSalesCategoryIdComboBox.ValueMember = "Id";
            // 
            // panel39
            // 
            resources.ApplyResources(this.panel39, "panel39");
            this.panel39.BackColor = System.Drawing.SystemColors.ControlLight;
            this.panel39.Name = "panel39";
            // 
            // panel37
            // 
            resources.ApplyResources(this.panel37, "panel37");
            this.panel37.Controls.Add(this.textBox1);
            this.panel37.Controls.Add(label4);
            this.panel37.Controls.Add(defaultGrossMarginLabel);
            this.panel37.Controls.Add(this.defaultGrossMarginTextBox);
            this.panel37.Controls.Add(this.defaultInterestRateTextBox);
            this.panel37.Controls.Add(defaultInterestRateLabel);
            this.panel37.Controls.Add(this.defaultMarkupStockTextBox);
            this.panel37.Controls.Add(defaultMarkupStockLabel);
            this.panel37.Name = "panel37";
            // 
            // textBox1
            // 
            resources.ApplyResources(this.textBox1, "textBox1");
            this.textBox1.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.siteBindingSource, "Setting.DefaultLabourRate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.textBox1.Name = "textBox1";
            // 
            // defaultGrossMarginTextBox
            // 
            resources.ApplyResources(this.defaultGrossMarginTextBox, "defaultGrossMarginTextBox");
            this.defaultGrossMarginTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.siteBindingSource, "Setting.DefaultGrossMargin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.defaultGrossMarginTextBox.Name = "defaultGrossMarginTextBox";
            // 
            // defaultInterestRateTextBox
            // 
            resources.ApplyResources(this.defaultInterestRateTextBox, "defaultInterestRateTextBox");
            this.defaultInterestRateTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.siteBindingSource, "Setting.DefaultInterestRate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.defaultInterestRateTextBox.Name = "defaultInterestRateTextBox";
            // 
            // defaultMarkupStockTextBox
            // 
            resources.ApplyResources(this.defaultMarkupStockTextBox, "defaultMarkupStockTextBox");
            this.defaultMarkupStockTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.siteBindingSource, "Setting.DefaultMarkupStock", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.defaultMarkupStockTextBox.Name = "defaultMarkupStockTextBox";
            // 
            // panel32
            // 
            resources.ApplyResources(this.panel32, "panel32");
            this.panel32.BackColor = System.Drawing.SystemColors.ControlLight;
            this.panel32.Name = "panel32";
            // 
            // panel38
            // 
            resources.ApplyResources(this.panel38, "panel38");
            this.panel38.Controls.Add(this.defaultCountryTextBox);
            this.panel38.Controls.Add(defaultProvinceLabel);
            this.panel38.Controls.Add(defaultCountryLabel);
            this.panel38.Controls.Add(this.defaultProvinceTextBox);
            this.panel38.Name = "panel38";
            // 
            // defaultCountryTextBox
            // 
            resources.ApplyResources(this.defaultCountryTextBox, "defaultCountryTextBox");
            this.defaultCountryTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.siteBindingSource, "Setting.DefaultCountry", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.defaultCountryTextBox.Name = "defaultCountryTextBox";
            // 
            // defaultProvinceTextBox
            // 
            resources.ApplyResources(this.defaultProvinceTextBox, "defaultProvinceTextBox");
            this.defaultProvinceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.siteBindingSource, "Setting.DefaultProvince", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.defaultProvinceTextBox.Name = "defaultProvinceTextBox";
            // 
            // panel33
            // 
            resources.ApplyResources(this.panel33, "panel33");
            this.panel33.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(242)))), ((int)(((byte)(245)))));
            this.panel33.Controls.Add(this.label18);
            this.panel33.Name = "panel33";
            // 
            // label18
            // 
            resources.ApplyResources(this.label18, "label18");
            this.label18.ForeColor = System.Drawing.SystemColors.ControlDarkDark;
            this.label18.Name = "label18";
            // 
            // panel34
            // 
            resources.ApplyResources(this.panel34, "panel34");
            this.panel34.Controls.Add(this.label19);
            this.panel34.Controls.Add(this.panel35);
            this.panel34.Controls.Add(this.pictureBox6);
            this.panel34.Name = "panel34";
            // 
            // label19
            // 
            resources.ApplyResources(this.label19, "label19");
            this.label19.Name = "label19";
            // 
            // panel35
            // 
            resources.ApplyResources(this.panel35, "panel35");
            this.panel35.Name = "panel35";
            // 
            // pictureBox6
            // 
            resources.ApplyResources(this.pictureBox6, "pictureBox6");
            this.pictureBox6.Image = global::MelriVio.Properties.Resources.settings_32;
            this.pictureBox6.Name = "pictureBox6";
            this.pictureBox6.TabStop = false;
            // 
            // $this
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Window;
            this.Controls.Add(this.generalPanel);
            this.Name = "OptionsGeneralUserControl";
            this.Load += new System.EventHandler(this.OptionsGeneralUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.siteBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.labourSalesCategoryBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.taxProfileBindingSource)).EndInit();
            this.generalPanel.ResumeLayout(false);
            this.panel41.ResumeLayout(false);
            this.panel41.PerformLayout();
            this.panel36.ResumeLayout(false);
            this.panel36.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.discountSalesCategoryBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.feesSalesCategoryBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.partsSalesCategoryBindingSource)).EndInit();
            this.panel37.ResumeLayout(false);
            this.panel37.PerformLayout();
            this.panel38.ResumeLayout(false);
            this.panel38.PerformLayout();
            this.panel33.ResumeLayout(false);
            this.panel34.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox6)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

    }
}
