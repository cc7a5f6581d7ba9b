namespace MelriVio
{
    partial class CustomerLinkUserControl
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
            System.Windows.Forms.Label itemLabel;
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomerLinkUserControl));
            this.findButton = new System.Windows.Forms.Button();
            this.itemTextBox = new LinkTextBox();
            this.customerBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.panel1 = new System.Windows.Forms.Panel();
            this.linkPanel = new System.Windows.Forms.Panel();
            this.reminderPictureBox = new System.Windows.Forms.PictureBox();
            this.alertPictureBox = new System.Windows.Forms.PictureBox();
            this.findPanel = new System.Windows.Forms.Panel();
            this.titlePanel = new System.Windows.Forms.Panel();
            this.newPanel = new System.Windows.Forms.Panel();
            this.addNewButton = new System.Windows.Forms.Button();
            this.panel5 = new System.Windows.Forms.Panel();
            this.toggleButton = new System.Windows.Forms.Button();
            this.panel2 = new System.Windows.Forms.Panel();
            this.addressPanel = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.phone1TextBox = new System.Windows.Forms.TextBox();
            this.addressTextBox = new System.Windows.Forms.TextBox();
            this.phone1TypeLabel1 = new System.Windows.Forms.Label();
            this.cityTextBox = new System.Windows.Forms.TextBox();
            this.postalCodeTextBox = new System.Windows.Forms.TextBox();
            this.provinceTextBox = new System.Windows.Forms.TextBox();
            this.namePanel = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.firstNameTextBox = new System.Windows.Forms.TextBox();
            this.lastNameTextBox = new System.Windows.Forms.TextBox();
            this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
            itemLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label addressLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label firstNameLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label lastNameLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label cityLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label provinceLabel = new System.Windows.Forms.Label();
            System.Windows.Forms.Label postalCodeLabel = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.customerBindingSource)).BeginInit();
            this.panel1.SuspendLayout();
            this.linkPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.reminderPictureBox)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.alertPictureBox)).BeginInit();
            this.findPanel.SuspendLayout();
            this.titlePanel.SuspendLayout();
            this.newPanel.SuspendLayout();
            this.panel5.SuspendLayout();
            this.panel2.SuspendLayout();
            this.addressPanel.SuspendLayout();
            this.panel3.SuspendLayout();
            this.namePanel.SuspendLayout();
            this.panel4.SuspendLayout();
            this.SuspendLayout();
            // 
            // itemLabel
            // 
            resources.ApplyResources(itemLabel, "itemLabel");
            itemLabel.Name = "itemLabel";
            this.toolTip1.SetToolTip(itemLabel, resources.GetString("itemLabel.ToolTip"));
            // 
            // addressLabel
            // 
            resources.ApplyResources(addressLabel, "addressLabel");
            addressLabel.Name = "addressLabel";
            this.toolTip1.SetToolTip(addressLabel, resources.GetString("addressLabel.ToolTip"));
            // 
            // firstNameLabel
            // 
            resources.ApplyResources(firstNameLabel, "firstNameLabel");
            firstNameLabel.Name = "firstNameLabel";
            this.toolTip1.SetToolTip(firstNameLabel, resources.GetString("firstNameLabel.ToolTip"));
            // 
            // lastNameLabel
            // 
            resources.ApplyResources(lastNameLabel, "lastNameLabel");
            lastNameLabel.Name = "lastNameLabel";
            this.toolTip1.SetToolTip(lastNameLabel, resources.GetString("lastNameLabel.ToolTip"));
            // 
            // cityLabel
            // 
            resources.ApplyResources(cityLabel, "cityLabel");
            cityLabel.Name = "cityLabel";
            this.toolTip1.SetToolTip(cityLabel, resources.GetString("cityLabel.ToolTip"));
            // 
            // provinceLabel
            // 
            resources.ApplyResources(provinceLabel, "provinceLabel");
            provinceLabel.Name = "provinceLabel";
            this.toolTip1.SetToolTip(provinceLabel, resources.GetString("provinceLabel.ToolTip"));
            // 
            // postalCodeLabel
            // 
            resources.ApplyResources(postalCodeLabel, "postalCodeLabel");
            postalCodeLabel.Name = "postalCodeLabel";
            this.toolTip1.SetToolTip(postalCodeLabel, resources.GetString("postalCodeLabel.ToolTip"));
            // 
            // findButton
            // 
            resources.ApplyResources(this.findButton, "findButton");
            this.findButton.FlatAppearance.BorderSize = 0;
            this.findButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(255, 216, 107);
            this.findButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.findButton.Image = global::MelriVio.Properties.Resources.FindHS;
            this.findButton.Name = "findButton";
            this.toolTip1.SetToolTip(this.findButton, resources.GetString("findButton.ToolTip"));
            this.findButton.UseVisualStyleBackColor = true;
            this.findButton.Click += new System.EventHandler(this.findButton_Click);
            // 
            // itemTextBox
            // 
            resources.ApplyResources(this.itemTextBox, "itemTextBox");
            this.itemTextBox.BackColor = System.Drawing.SystemColors.Window;
            this.itemTextBox.Cursor = System.Windows.Forms.Cursors.Default;
            this.itemTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "FullName", true, System.Windows.Forms.DataSourceUpdateMode.Never));
            this.itemTextBox.Name = "itemTextBox";
            this.itemTextBox.ReadOnly = true;
            this.itemTextBox.TabStop = false;
            this.toolTip1.SetToolTip(this.itemTextBox, resources.GetString("itemTextBox.ToolTip"));
            this.itemTextBox.LinkClick += new System.EventHandler(this.itemTextBox_LinkClick);
            this.itemTextBox.Click += new System.EventHandler(this.itemTextBox_Click);
            // 
            // customerBindingSource
            // 
            this.customerBindingSource.DataSource = typeof(MelriVio.Data.Customer);
            this.customerBindingSource.DataSourceChanged += new System.EventHandler(this.customerBindingSource_DataSourceChanged);
            this.customerBindingSource.CurrentItemChanged += new System.EventHandler(this.customerBindingSource_CurrentItemChanged);
            // 
            // panel1
            // 
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Controls.Add(this.linkPanel);
            this.panel1.Controls.Add(this.reminderPictureBox);
            this.panel1.Controls.Add(this.alertPictureBox);
            this.panel1.Controls.Add(this.findPanel);
            this.panel1.Controls.Add(this.titlePanel);
            this.panel1.Controls.Add(this.newPanel);
            this.panel1.Controls.Add(this.panel5);
            this.panel1.Name = "panel1";
            this.toolTip1.SetToolTip(this.panel1, resources.GetString("panel1.ToolTip"));
            // 
            // linkPanel
            // 
            resources.ApplyResources(this.linkPanel, "linkPanel");
            this.linkPanel.Controls.Add(this.itemTextBox);
            this.linkPanel.Name = "linkPanel";
            this.toolTip1.SetToolTip(this.linkPanel, resources.GetString("linkPanel.ToolTip"));
            // 
            // reminderPictureBox
            // 
            resources.ApplyResources(this.reminderPictureBox, "reminderPictureBox");
            this.reminderPictureBox.Cursor = System.Windows.Forms.Cursors.Hand;
            this.reminderPictureBox.Image = global::MelriVio.Properties.Resources.info_16x16;
            this.reminderPictureBox.Name = "reminderPictureBox";
            this.reminderPictureBox.TabStop = false;
            this.toolTip1.SetToolTip(this.reminderPictureBox, resources.GetString("reminderPictureBox.ToolTip"));
            // 
            // alertPictureBox
            // 
            resources.ApplyResources(this.alertPictureBox, "alertPictureBox");
            this.alertPictureBox.Image = global::MelriVio.Properties.Resources.Alerts;
            this.alertPictureBox.Name = "alertPictureBox";
            this.alertPictureBox.TabStop = false;
            this.toolTip1.SetToolTip(this.alertPictureBox, resources.GetString("alertPictureBox.ToolTip"));
            // 
            // findPanel
            // 
            resources.ApplyResources(this.findPanel, "findPanel");
            this.findPanel.Controls.Add(this.findButton);
            this.findPanel.Name = "findPanel";
            this.toolTip1.SetToolTip(this.findPanel, resources.GetString("findPanel.ToolTip"));
            // 
            // titlePanel
            // 
            resources.ApplyResources(this.titlePanel, "titlePanel");
            this.titlePanel.Controls.Add(itemLabel);
            this.titlePanel.Name = "titlePanel";
            this.toolTip1.SetToolTip(this.titlePanel, resources.GetString("titlePanel.ToolTip"));
            // 
            // newPanel
            // 
            resources.ApplyResources(this.newPanel, "newPanel");
            this.newPanel.Controls.Add(this.addNewButton);
            this.newPanel.Name = "newPanel";
            this.toolTip1.SetToolTip(this.newPanel, resources.GetString("newPanel.ToolTip"));
            // 
            // addNewButton
            // 
            resources.ApplyResources(this.addNewButton, "addNewButton");
            this.addNewButton.FlatAppearance.BorderSize = 0;
            this.addNewButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(255, 216, 107);
            this.addNewButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.addNewButton.Image = global::MelriVio.Properties.Resources.Asterick_16x16;
            this.addNewButton.Name = "addNewButton";
            this.toolTip1.SetToolTip(this.addNewButton, resources.GetString("addNewButton.ToolTip"));
            this.addNewButton.UseVisualStyleBackColor = true;
            this.addNewButton.Click += new System.EventHandler(this.addNewButton_Click);
            // 
            // panel5
            // 
            resources.ApplyResources(this.panel5, "panel5");
            this.panel5.Controls.Add(this.toggleButton);
            this.panel5.Name = "panel5";
            this.toolTip1.SetToolTip(this.panel5, resources.GetString("panel5.ToolTip"));
            // 
            // toggleButton
            // 
            resources.ApplyResources(this.toggleButton, "toggleButton");
            this.toggleButton.FlatAppearance.BorderSize = 0;
            this.toggleButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(255, 216, 107);
            this.toggleButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(224, 224, 224);
            this.toggleButton.Image = global::MelriVio.Properties.Resources.down_chevron_16x16;
            this.toggleButton.Name = "toggleButton";
            this.toolTip1.SetToolTip(this.toggleButton, resources.GetString("toggleButton.ToolTip"));
            this.toggleButton.UseVisualStyleBackColor = true;
            this.toggleButton.Click += new System.EventHandler(this.toggleButton_Click);
            // 
            // panel2
            // 
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Controls.Add(this.addressPanel);
            this.panel2.Controls.Add(this.namePanel);
            this.panel2.Name = "panel2";
            this.toolTip1.SetToolTip(this.panel2, resources.GetString("panel2.ToolTip"));
            // 
            // addressPanel
            // 
            resources.ApplyResources(this.addressPanel, "addressPanel");
            this.addressPanel.Controls.Add(this.panel3);
            this.addressPanel.Name = "addressPanel";
            this.toolTip1.SetToolTip(this.addressPanel, resources.GetString("addressPanel.ToolTip"));
            // 
            // panel3
            // 
            resources.ApplyResources(this.panel3, "panel3");
            this.panel3.Controls.Add(addressLabel);
            this.panel3.Controls.Add(this.phone1TextBox);
            this.panel3.Controls.Add(this.addressTextBox);
            this.panel3.Controls.Add(this.phone1TypeLabel1);
            this.panel3.Controls.Add(this.cityTextBox);
            this.panel3.Controls.Add(postalCodeLabel);
            this.panel3.Controls.Add(cityLabel);
            this.panel3.Controls.Add(this.postalCodeTextBox);
            this.panel3.Controls.Add(this.provinceTextBox);
            this.panel3.Controls.Add(provinceLabel);
            this.panel3.Name = "panel3";
            this.toolTip1.SetToolTip(this.panel3, resources.GetString("panel3.ToolTip"));
            // 
            // phone1TextBox
            // 
            resources.ApplyResources(this.phone1TextBox, "phone1TextBox");
            this.phone1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.phone1TextBox.Name = "phone1TextBox";
            this.toolTip1.SetToolTip(this.phone1TextBox, resources.GetString("phone1TextBox.ToolTip"));
            // 
            // addressTextBox
            // 
            resources.ApplyResources(this.addressTextBox, "addressTextBox");
            this.addressTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Address", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.addressTextBox.Name = "addressTextBox";
            this.toolTip1.SetToolTip(this.addressTextBox, resources.GetString("addressTextBox.ToolTip"));
            // 
            // phone1TypeLabel1
            // 
            resources.ApplyResources(this.phone1TypeLabel1, "phone1TypeLabel1");
            this.phone1TypeLabel1.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Phone1Type", true));
            this.phone1TypeLabel1.Name = "phone1TypeLabel1";
            this.toolTip1.SetToolTip(this.phone1TypeLabel1, resources.GetString("phone1TypeLabel1.ToolTip"));
            // 
            // cityTextBox
            // 
            resources.ApplyResources(this.cityTextBox, "cityTextBox");
            this.cityTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "City", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.cityTextBox.Name = "cityTextBox";
            this.toolTip1.SetToolTip(this.cityTextBox, resources.GetString("cityTextBox.ToolTip"));
            // 
            // postalCodeTextBox
            // 
            resources.ApplyResources(this.postalCodeTextBox, "postalCodeTextBox");
            this.postalCodeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
            this.postalCodeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "PostalCode", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.postalCodeTextBox.Name = "postalCodeTextBox";
            this.toolTip1.SetToolTip(this.postalCodeTextBox, resources.GetString("postalCodeTextBox.ToolTip"));
            // 
            // provinceTextBox
            // 
            resources.ApplyResources(this.provinceTextBox, "provinceTextBox");
            this.provinceTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "Province", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.provinceTextBox.Name = "provinceTextBox";
            this.toolTip1.SetToolTip(this.provinceTextBox, resources.GetString("provinceTextBox.ToolTip"));
            // 
            // namePanel
            // 
            resources.ApplyResources(this.namePanel, "namePanel");
            this.namePanel.Controls.Add(this.panel4);
            this.namePanel.Name = "namePanel";
            this.toolTip1.SetToolTip(this.namePanel, resources.GetString("namePanel.ToolTip"));
            // 
            // panel4
            // 
            resources.ApplyResources(this.panel4, "panel4");
            this.panel4.Controls.Add(firstNameLabel);
            this.panel4.Controls.Add(lastNameLabel);
            this.panel4.Controls.Add(this.firstNameTextBox);
            this.panel4.Controls.Add(this.lastNameTextBox);
            this.panel4.Name = "panel4";
            this.toolTip1.SetToolTip(this.panel4, resources.GetString("panel4.ToolTip"));
            // 
            // firstNameTextBox
            // 
            resources.ApplyResources(this.firstNameTextBox, "firstNameTextBox");
            this.firstNameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "FirstName", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.firstNameTextBox.Name = "firstNameTextBox";
            this.toolTip1.SetToolTip(this.firstNameTextBox, resources.GetString("firstNameTextBox.ToolTip"));
            // 
            // lastNameTextBox
            // 
            resources.ApplyResources(this.lastNameTextBox, "lastNameTextBox");
            this.lastNameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.customerBindingSource, "LastName", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.lastNameTextBox.Name = "lastNameTextBox";
            this.toolTip1.SetToolTip(this.lastNameTextBox, resources.GetString("lastNameTextBox.ToolTip"));
            // 
            // CustomerLinkUserControl
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.panel1);
            this.Name = "CustomerLinkUserControl";
            this.toolTip1.SetToolTip(this, resources.GetString("$this.ToolTip"));
            this.Load += new System.EventHandler(this.CustomerLinkUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.customerBindingSource)).EndInit();
            this.panel1.ResumeLayout(false);
            this.linkPanel.ResumeLayout(false);
            this.linkPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.reminderPictureBox)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.alertPictureBox)).EndInit();
            this.findPanel.ResumeLayout(false);
            this.titlePanel.ResumeLayout(false);
            this.titlePanel.PerformLayout();
            this.newPanel.ResumeLayout(false);
            this.panel5.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.addressPanel.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.namePanel.ResumeLayout(false);
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Button findButton;
        private LinkTextBox itemTextBox;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel titlePanel;
        private System.Windows.Forms.Panel findPanel;
        private System.Windows.Forms.Panel linkPanel;
        private System.Windows.Forms.Panel newPanel;
        private System.Windows.Forms.Button addNewButton;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.Panel addressPanel;
        private System.Windows.Forms.TextBox addressTextBox;
        private System.Windows.Forms.BindingSource customerBindingSource;
        private System.Windows.Forms.Panel namePanel;
        private System.Windows.Forms.TextBox postalCodeTextBox;
        private System.Windows.Forms.TextBox provinceTextBox;
        private System.Windows.Forms.TextBox cityTextBox;
        private System.Windows.Forms.TextBox lastNameTextBox;
        private System.Windows.Forms.TextBox firstNameTextBox;
        private System.Windows.Forms.TextBox phone1TextBox;
        private System.Windows.Forms.Label phone1TypeLabel1;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Button toggleButton;
        private System.Windows.Forms.PictureBox alertPictureBox;
        private System.Windows.Forms.PictureBox reminderPictureBox;
        private System.Windows.Forms.ToolTip toolTip1;
    }
}
