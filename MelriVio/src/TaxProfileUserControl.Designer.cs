namespace MelriVio
{
    partial class TaxProfileUserControl
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        #region Component Designer generated code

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

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.Label nameLabel;
            System.Windows.Forms.Label idLabel;
            System.Windows.Forms.Label tax1NameLabel;
            this.taxProfileBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.nameTextBox = new System.Windows.Forms.TextBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.idTextBox = new System.Windows.Forms.TextBox();
            this.panel2 = new System.Windows.Forms.Panel();
            System.Windows.Forms.Label tax1RateLabel;
            this.tax1RateTextBox = new System.Windows.Forms.TextBox();
            this.tax1NameTextBox = new System.Windows.Forms.TextBox();
            this.tax2NameTextBox = new System.Windows.Forms.TextBox();
            this.tax2RateTextBox = new System.Windows.Forms.TextBox();
            System.Windows.Forms.Label tax2NameLabel;
            System.Windows.Forms.Label tax2RateLabel;
            this.dottedLabel1 = new MelriVio.DottedLabel();
            this.dottedLabel2 = new MelriVio.DottedLabel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.tax2OnTax1CheckBox = new System.Windows.Forms.CheckBox();
            System.Windows.Forms.Label label7;
            nameLabel = new System.Windows.Forms.Label();
            idLabel = new System.Windows.Forms.Label();
            tax1NameLabel = new System.Windows.Forms.Label();
            tax1RateLabel = new System.Windows.Forms.Label();
            tax2NameLabel = new System.Windows.Forms.Label();
            tax2RateLabel = new System.Windows.Forms.Label();
            label7 = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.taxProfileBindingSource)).BeginInit();
            this.panel1.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel3.SuspendLayout();
            this.SuspendLayout();
            // 
            // nameLabel
            // 
            nameLabel.AutoSize = true;
            nameLabel.Location = new System.Drawing.Point(3, 6);
            nameLabel.Name = "nameLabel";
            nameLabel.Size = new System.Drawing.Size(39, 13);
            nameLabel.TabIndex = 0;
            nameLabel.Text = "Name:";
            // 
            // idLabel
            // 
            idLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            idLabel.AutoSize = true;
            idLabel.Location = new System.Drawing.Point(351, 6);
            idLabel.Name = "idLabel";
            idLabel.Size = new System.Drawing.Size(20, 13);
            idLabel.TabIndex = 4;
            idLabel.Text = "Id:";
            // 
            // tax1NameLabel
            // 
            tax1NameLabel.AutoSize = true;
            tax1NameLabel.Location = new System.Drawing.Point(3, 9);
            tax1NameLabel.Name = "tax1NameLabel";
            tax1NameLabel.Size = new System.Drawing.Size(39, 13);
            tax1NameLabel.TabIndex = 0;
            tax1NameLabel.Text = "Name:";
            // 
            // tax1RateLabel
            // 
            tax1RateLabel.AutoSize = true;
            tax1RateLabel.Location = new System.Drawing.Point(3, 37);
            tax1RateLabel.Name = "tax1RateLabel";
            tax1RateLabel.Size = new System.Drawing.Size(33, 13);
            tax1RateLabel.TabIndex = 2;
            tax1RateLabel.Text = "Rate:";
            // 
            // tax2NameLabel
            // 
            tax2NameLabel.AutoSize = true;
            tax2NameLabel.Location = new System.Drawing.Point(3, 9);
            tax2NameLabel.Name = "tax2NameLabel";
            tax2NameLabel.Size = new System.Drawing.Size(39, 13);
            tax2NameLabel.TabIndex = 4;
            tax2NameLabel.Text = "Name:";
            // 
            // tax2RateLabel
            // 
            tax2RateLabel.AutoSize = true;
            tax2RateLabel.Location = new System.Drawing.Point(3, 37);
            tax2RateLabel.Name = "tax2RateLabel";
            tax2RateLabel.Size = new System.Drawing.Size(33, 13);
            tax2RateLabel.TabIndex = 6;
            tax2RateLabel.Text = "Rate:";
            // 
            // taxProfileBindingSource
            // 
            this.taxProfileBindingSource.DataSource = typeof(MelriVio.Data.TaxProfile);
            this.taxProfileBindingSource.CurrentItemChanged += new System.EventHandler(this.taxProfileBindingSource_CurrentItemChanged);
            // 
            // nameTextBox
            // 
            this.nameTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.nameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.taxProfileBindingSource, "Name", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.nameTextBox.Location = new System.Drawing.Point(87, 3);
            this.nameTextBox.Name = "nameTextBox";
            this.nameTextBox.Size = new System.Drawing.Size(258, 22);
            this.nameTextBox.TabIndex = 1;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(idLabel);
            this.panel1.Controls.Add(this.idTextBox);
            this.panel1.Controls.Add(nameLabel);
            this.panel1.Controls.Add(this.nameTextBox);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(10, 10);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(480, 32);
            this.panel1.TabIndex = 0;
            // 
            // idTextBox
            // 
            this.idTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.idTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.taxProfileBindingSource, "Id", true));
            this.idTextBox.Location = new System.Drawing.Point(376, 3);
            this.idTextBox.Name = "idTextBox";
            this.idTextBox.ReadOnly = true;
            this.idTextBox.Size = new System.Drawing.Size(100, 22);
            this.idTextBox.TabIndex = 5;
            this.idTextBox.TabStop = false;
            this.idTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(tax1RateLabel);
            this.panel2.Controls.Add(this.tax1RateTextBox);
            this.panel2.Controls.Add(tax1NameLabel);
            this.panel2.Controls.Add(this.tax1NameTextBox);
            this.panel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel2.Location = new System.Drawing.Point(10, 57);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(480, 64);
            this.panel2.TabIndex = 2;
            // 
            // tax1RateTextBox
            // 
            this.tax1RateTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.taxProfileBindingSource, "Tax1Rate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.tax1RateTextBox.Location = new System.Drawing.Point(87, 34);
            this.tax1RateTextBox.Name = "tax1RateTextBox";
            this.tax1RateTextBox.Size = new System.Drawing.Size(65, 22);
            this.tax1RateTextBox.TabIndex = 3;
            this.tax1RateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // tax1NameTextBox
            // 
            this.tax1NameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.taxProfileBindingSource, "Tax1Name", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tax1NameTextBox.Location = new System.Drawing.Point(87, 6);
            this.tax1NameTextBox.Name = "tax1NameTextBox";
            this.tax1NameTextBox.Size = new System.Drawing.Size(100, 22);
            this.tax1NameTextBox.TabIndex = 1;
            // 
            // tax2NameTextBox
            // 
            this.tax2NameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.taxProfileBindingSource, "Tax2Name", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tax2NameTextBox.Location = new System.Drawing.Point(87, 6);
            this.tax2NameTextBox.Name = "tax2NameTextBox";
            this.tax2NameTextBox.Size = new System.Drawing.Size(100, 22);
            this.tax2NameTextBox.TabIndex = 5;
            // 
            // tax2RateTextBox
            // 
            this.tax2RateTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.taxProfileBindingSource, "Tax2Rate", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.tax2RateTextBox.Location = new System.Drawing.Point(87, 34);
            this.tax2RateTextBox.Name = "tax2RateTextBox";
            this.tax2RateTextBox.Size = new System.Drawing.Size(65, 22);
            this.tax2RateTextBox.TabIndex = 7;
            this.tax2RateTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // dottedLabel1
            // 
            this.dottedLabel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLabel1.Location = new System.Drawing.Point(10, 42);
            this.dottedLabel1.Name = "dottedLabel1";
            this.dottedLabel1.Size = new System.Drawing.Size(480, 15);
            this.dottedLabel1.TabIndex = 3;
            this.dottedLabel1.Text = "Tax 1";
            // 
            // dottedLabel2
            // 
            this.dottedLabel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLabel2.Location = new System.Drawing.Point(10, 121);
            this.dottedLabel2.Name = "dottedLabel2";
            this.dottedLabel2.Size = new System.Drawing.Size(480, 15);
            this.dottedLabel2.TabIndex = 4;
            this.dottedLabel2.Text = "Tax 2";
            // 
            // panel3
            // 
            this.panel3.Controls.Add(label7);
            this.panel3.Controls.Add(this.tax2OnTax1CheckBox);
            this.panel3.Controls.Add(tax2RateLabel);
            this.panel3.Controls.Add(this.tax2NameTextBox);
            this.panel3.Controls.Add(this.tax2RateTextBox);
            this.panel3.Controls.Add(tax2NameLabel);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel3.Location = new System.Drawing.Point(10, 136);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(480, 94);
            this.panel3.TabIndex = 5;
            // 
            // tax2OnTax1CheckBox
            // 
            this.tax2OnTax1CheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.taxProfileBindingSource, "Tax2OnTax1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tax2OnTax1CheckBox.Location = new System.Drawing.Point(87, 62);
            this.tax2OnTax1CheckBox.Name = "tax2OnTax1CheckBox";
            this.tax2OnTax1CheckBox.Size = new System.Drawing.Size(104, 24);
            this.tax2OnTax1CheckBox.TabIndex = 8;
            this.tax2OnTax1CheckBox.Text = "Tax 2 On Tax1";
            this.tax2OnTax1CheckBox.UseVisualStyleBackColor = true;
            // 
            // label7
            // 
            label7.AutoSize = true;
            label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark;
            label7.Location = new System.Drawing.Point(193, 9);
            label7.Name = "label7";
            label7.Size = new System.Drawing.Size(217, 13);
            label7.TabIndex = 26;
            label7.Text = "Leave this blank if you only have one tax.";
            // 
            // TaxProfileUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panel3);
            this.Controls.Add(this.dottedLabel2);
            this.Controls.Add(this.panel2);
            this.Controls.Add(this.dottedLabel1);
            this.Controls.Add(this.panel1);
            this.Name = "TaxProfileUserControl";
            this.Padding = new System.Windows.Forms.Padding(10);
            this.Size = new System.Drawing.Size(500, 279);
            ((System.ComponentModel.ISupportInitialize)(this.taxProfileBindingSource)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.BindingSource taxProfileBindingSource;
        private System.Windows.Forms.TextBox nameTextBox;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.TextBox idTextBox;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.TextBox tax1RateTextBox;
        private System.Windows.Forms.TextBox tax1NameTextBox;
        private System.Windows.Forms.TextBox tax2NameTextBox;
        private System.Windows.Forms.TextBox tax2RateTextBox;
        private DottedLabel dottedLabel1;
        private DottedLabel dottedLabel2;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.CheckBox tax2OnTax1CheckBox;
    }
}
