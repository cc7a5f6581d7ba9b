namespace MelriVio
{
    partial class ServiceItemLinkUserControl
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
            System.Windows.Forms.Label modelYearLabel;
            System.Windows.Forms.Label modelLabel;
            System.Windows.Forms.Label makeLabel;
            System.Windows.Forms.Label lastServicedLabel;
            System.Windows.Forms.Label inspectionDueLabel;
            this.serialNumberLabel = new System.Windows.Forms.Label();
            this.counterLabel = new System.Windows.Forms.Label();
            this.plateNumberLabel = new System.Windows.Forms.Label();
            this.itemLabel = new System.Windows.Forms.Label();
            this.serviceItemBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.detailsPanel = new System.Windows.Forms.Panel();
            this.panel4 = new System.Windows.Forms.Panel();
            this.serialNumberTextBox = new System.Windows.Forms.TextBox();
            this.modelYearNumericUpDown = new System.Windows.Forms.NumericUpDown();
            this.modelTextBox = new System.Windows.Forms.TextBox();
            this.makeTextBox = new System.Windows.Forms.TextBox();
            this.counterTextBox = new System.Windows.Forms.TextBox();
            this.plateNumberTextBox = new System.Windows.Forms.TextBox();
            this.inspectionPanel = new System.Windows.Forms.Panel();
            this.panel3 = new System.Windows.Forms.Panel();
            this.lastServicedDateTimePicker = new System.Windows.Forms.DateTimePicker();
            this.inspectionDueDateTimePicker = new System.Windows.Forms.DateTimePicker();
            this.panel1 = new System.Windows.Forms.Panel();
            this.linkPanel = new System.Windows.Forms.Panel();
            this.itemTextBox = new LinkTextBox();
            this.notePictureBox = new System.Windows.Forms.PictureBox();
            this.findPanel = new System.Windows.Forms.Panel();
            this.findButton = new System.Windows.Forms.Button();
            this.titlePanel = new System.Windows.Forms.Panel();
            this.newPanel = new System.Windows.Forms.Panel();
            this.addNewButton = new System.Windows.Forms.Button();
            this.panel5 = new System.Windows.Forms.Panel();
            this.toggleButton = new System.Windows.Forms.Button();
            modelYearLabel = new System.Windows.Forms.Label();
            modelLabel = new System.Windows.Forms.Label();
            makeLabel = new System.Windows.Forms.Label();
            lastServicedLabel = new System.Windows.Forms.Label();
            inspectionDueLabel = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.serviceItemBindingSource)).BeginInit();
            this.detailsPanel.SuspendLayout();
            this.panel4.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.modelYearNumericUpDown)).BeginInit();
            this.inspectionPanel.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel1.SuspendLayout();
            this.linkPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.notePictureBox)).BeginInit();
            this.findPanel.SuspendLayout();
            this.titlePanel.SuspendLayout();
            this.newPanel.SuspendLayout();
            this.panel5.SuspendLayout();
            this.SuspendLayout();
            // 
            // modelYearLabel
            // 
            modelYearLabel.AutoSize = true;
            modelYearLabel.Location = new System.Drawing.Point(3, 55);
            modelYearLabel.Name = "modelYearLabel";
            modelYearLabel.Size = new System.Drawing.Size(31, 13);
            modelYearLabel.TabIndex = 8;
            modelYearLabel.Text = "Year:";
            // 
            // modelLabel
            // 
            modelLabel.AutoSize = true;
            modelLabel.Location = new System.Drawing.Point(205, 29);
            modelLabel.Name = "modelLabel";
            modelLabel.Size = new System.Drawing.Size(43, 13);
            modelLabel.TabIndex = 6;
            modelLabel.Text = "Model:";
            // 
            // makeLabel
            // 
            makeLabel.AutoSize = true;
            makeLabel.Location = new System.Drawing.Point(205, 3);
            makeLabel.Name = "makeLabel";
            makeLabel.Size = new System.Drawing.Size(38, 13);
            makeLabel.TabIndex = 2;
            makeLabel.Text = "Make:";
            // 
            // lastServicedLabel
            // 
            lastServicedLabel.AutoSize = true;
            lastServicedLabel.Location = new System.Drawing.Point(205, 3);
            lastServicedLabel.Name = "lastServicedLabel";
            lastServicedLabel.Size = new System.Drawing.Size(75, 13);
            lastServicedLabel.TabIndex = 1;
            lastServicedLabel.Text = "Last Serviced:";
            // 
            // inspectionDueLabel
            // 
            inspectionDueLabel.AutoSize = true;
            inspectionDueLabel.Location = new System.Drawing.Point(3, 3);
            inspectionDueLabel.Name = "inspectionDueLabel";
            inspectionDueLabel.Size = new System.Drawing.Size(88, 13);
            inspectionDueLabel.TabIndex = 0;
            inspectionDueLabel.Text = "Inspection Due:";
            // 
            // serialNumberLabel
            // 
            this.serialNumberLabel.AutoSize = true;
            this.serialNumberLabel.Location = new System.Drawing.Point(205, 55);
            this.serialNumberLabel.Name = "serialNumberLabel";
            this.serialNumberLabel.Size = new System.Drawing.Size(48, 13);
            this.serialNumberLabel.TabIndex = 10;
            this.serialNumberLabel.Text = "Serial #:";
            // 
            // counterLabel
            // 
            this.counterLabel.AutoSize = true;
            this.counterLabel.Location = new System.Drawing.Point(3, 29);
            this.counterLabel.Name = "counterLabel";
            this.counterLabel.Size = new System.Drawing.Size(52, 13);
            this.counterLabel.TabIndex = 4;
            this.counterLabel.Text = "Counter:";
            // 
            // plateNumberLabel
            // 
            this.plateNumberLabel.AutoSize = true;
            this.plateNumberLabel.Location = new System.Drawing.Point(3, 3);
            this.plateNumberLabel.Name = "plateNumberLabel";
            this.plateNumberLabel.Size = new System.Drawing.Size(79, 13);
            this.plateNumberLabel.TabIndex = 0;
            this.plateNumberLabel.Text = "Plate Number:";
            // 
            // itemLabel
            // 
            this.itemLabel.AutoSize = true;
            this.itemLabel.Location = new System.Drawing.Point(3, 6);
            this.itemLabel.Name = "itemLabel";
            this.itemLabel.Size = new System.Drawing.Size(70, 13);
            this.itemLabel.TabIndex = 0;
            this.itemLabel.Text = "Service Item:";
            // 
            // serviceItemBindingSource
            // 
            this.serviceItemBindingSource.DataSource = typeof(MelriVio.Data.ServiceItem);
            this.serviceItemBindingSource.DataSourceChanged += new System.EventHandler(this.serviceItemBindingSource_DataSourceChanged);
            this.serviceItemBindingSource.CurrentItemChanged += new System.EventHandler(this.serviceItemBindingSource_CurrentItemChanged);
            // 
            // detailsPanel
            // 
            this.detailsPanel.Controls.Add(this.panel4);
            this.detailsPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.detailsPanel.Location = new System.Drawing.Point(0, 52);
            this.detailsPanel.Name = "detailsPanel";
            this.detailsPanel.Size = new System.Drawing.Size(480, 78);
            this.detailsPanel.TabIndex = 7;
            // 
            // panel4
            // 
            this.panel4.AutoScroll = true;
            this.panel4.Controls.Add(this.serialNumberLabel);
            this.panel4.Controls.Add(this.serialNumberTextBox);
            this.panel4.Controls.Add(modelYearLabel);
            this.panel4.Controls.Add(this.modelYearNumericUpDown);
            this.panel4.Controls.Add(modelLabel);
            this.panel4.Controls.Add(this.modelTextBox);
            this.panel4.Controls.Add(makeLabel);
            this.panel4.Controls.Add(this.makeTextBox);
            this.panel4.Controls.Add(this.counterLabel);
            this.panel4.Controls.Add(this.counterTextBox);
            this.panel4.Controls.Add(this.plateNumberLabel);
            this.panel4.Controls.Add(this.plateNumberTextBox);
            this.panel4.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel4.Location = new System.Drawing.Point(0, 0);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(480, 78);
            this.panel4.TabIndex = 0;
            // 
            // serialNumberTextBox
            // 
            this.serialNumberTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.serialNumberTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.serviceItemBindingSource, "SerialNumber", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.serialNumberTextBox.Location = new System.Drawing.Point(286, 52);
            this.serialNumberTextBox.Name = "serialNumberTextBox";
            this.serialNumberTextBox.Size = new System.Drawing.Size(191, 22);
            this.serialNumberTextBox.TabIndex = 11;
            // 
            // modelYearNumericUpDown
            // 
            this.modelYearNumericUpDown.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.serviceItemBindingSource, "ModelYear", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, 1900m));
            this.modelYearNumericUpDown.Location = new System.Drawing.Point(97, 52);
            this.modelYearNumericUpDown.Maximum = new decimal(new int[] {
            2500,
            0,
            0,
            0});
            this.modelYearNumericUpDown.Minimum = new decimal(new int[] {
            1900,
            0,
            0,
            0});
            this.modelYearNumericUpDown.Name = "modelYearNumericUpDown";
            this.modelYearNumericUpDown.Size = new System.Drawing.Size(58, 22);
            this.modelYearNumericUpDown.TabIndex = 9;
            this.modelYearNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            this.modelYearNumericUpDown.Value = new decimal(new int[] {
            2010,
            0,
            0,
            0});
            // 
            // modelTextBox
            // 
            this.modelTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.modelTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.modelTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.modelTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.serviceItemBindingSource, "Model", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.modelTextBox.Location = new System.Drawing.Point(286, 26);
            this.modelTextBox.Name = "modelTextBox";
            this.modelTextBox.Size = new System.Drawing.Size(191, 22);
            this.modelTextBox.TabIndex = 7;
            // 
            // makeTextBox
            // 
            this.makeTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.makeTextBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append;
            this.makeTextBox.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.makeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.serviceItemBindingSource, "Make", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.makeTextBox.Location = new System.Drawing.Point(286, 0);
            this.makeTextBox.Name = "makeTextBox";
            this.makeTextBox.Size = new System.Drawing.Size(191, 22);
            this.makeTextBox.TabIndex = 3;
            this.makeTextBox.Validated += new System.EventHandler(this.makeTextBox_Validated);
            // 
            // counterTextBox
            // 
            this.counterTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.serviceItemBindingSource, "Counter", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
            this.counterTextBox.Location = new System.Drawing.Point(97, 26);
            this.counterTextBox.Name = "counterTextBox";
            this.counterTextBox.Size = new System.Drawing.Size(102, 22);
            this.counterTextBox.TabIndex = 5;
            this.counterTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
            // 
            // plateNumberTextBox
            // 
            this.plateNumberTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper;
            this.plateNumberTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.serviceItemBindingSource, "PlateNumber", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.plateNumberTextBox.Location = new System.Drawing.Point(97, 0);
            this.plateNumberTextBox.Name = "plateNumberTextBox";
            this.plateNumberTextBox.Size = new System.Drawing.Size(102, 22);
            this.plateNumberTextBox.TabIndex = 1;
            // 
            // inspectionPanel
            // 
            this.inspectionPanel.Controls.Add(this.panel3);
            this.inspectionPanel.Dock = System.Windows.Forms.DockStyle.Top;
            this.inspectionPanel.Location = new System.Drawing.Point(0, 29);
            this.inspectionPanel.Name = "inspectionPanel";
            this.inspectionPanel.Size = new System.Drawing.Size(480, 23);
            this.inspectionPanel.TabIndex = 5;
            // 
            // panel3
            // 
            this.panel3.Controls.Add(lastServicedLabel);
            this.panel3.Controls.Add(this.lastServicedDateTimePicker);
            this.panel3.Controls.Add(inspectionDueLabel);
            this.panel3.Controls.Add(this.inspectionDueDateTimePicker);
            this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel3.Location = new System.Drawing.Point(0, 0);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(480, 23);
            this.panel3.TabIndex = 0;
            // 
            // lastServicedDateTimePicker
            // 
            this.lastServicedDateTimePicker.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.serviceItemBindingSource, "LastServiced", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, System.DateTime.Today));
            this.lastServicedDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.lastServicedDateTimePicker.Location = new System.Drawing.Point(286, 0);
            this.lastServicedDateTimePicker.Name = "lastServicedDateTimePicker";
            this.lastServicedDateTimePicker.Size = new System.Drawing.Size(108, 22);
            this.lastServicedDateTimePicker.TabIndex = 2;
            // 
            // inspectionDueDateTimePicker
            // 
            this.inspectionDueDateTimePicker.DataBindings.Add(new System.Windows.Forms.Binding("Value", this.serviceItemBindingSource, "InspectionDue", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, System.DateTime.Today));
            this.inspectionDueDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.inspectionDueDateTimePicker.Location = new System.Drawing.Point(97, 0);
            this.inspectionDueDateTimePicker.Name = "inspectionDueDateTimePicker";
            this.inspectionDueDateTimePicker.Size = new System.Drawing.Size(102, 22);
            this.inspectionDueDateTimePicker.TabIndex = 0;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.linkPanel);
            this.panel1.Controls.Add(this.notePictureBox);
            this.panel1.Controls.Add(this.findPanel);
            this.panel1.Controls.Add(this.titlePanel);
            this.panel1.Controls.Add(this.newPanel);
            this.panel1.Controls.Add(this.panel5);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(480, 29);
            this.panel1.TabIndex = 0;
            // 
            // linkPanel
            // 
            this.linkPanel.Controls.Add(this.itemTextBox);
            this.linkPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.linkPanel.Location = new System.Drawing.Point(98, 0);
            this.linkPanel.Name = "linkPanel";
            this.linkPanel.Size = new System.Drawing.Size(313, 29);
            this.linkPanel.TabIndex = 1;
            // 
            // itemTextBox
            // 
            this.itemTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.itemTextBox.BackColor = System.Drawing.SystemColors.Window;
            this.itemTextBox.Cursor = System.Windows.Forms.Cursors.Default;
            this.itemTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.serviceItemBindingSource, "DisplayName", true, System.Windows.Forms.DataSourceUpdateMode.Never));
            this.itemTextBox.Location = new System.Drawing.Point(6, 3);
            this.itemTextBox.Name = "itemTextBox";
            this.itemTextBox.ReadOnly = true;
            this.itemTextBox.Size = new System.Drawing.Size(301, 22);
            this.itemTextBox.TabIndex = 0;
            this.itemTextBox.LinkClick += new System.EventHandler(this.itemTextBox_LinkClick);
            this.itemTextBox.Click += new System.EventHandler(this.itemTextBox_Click);
            // 
            // notePictureBox
            // 
            this.notePictureBox.Cursor = System.Windows.Forms.Cursors.Hand;
            this.notePictureBox.Dock = System.Windows.Forms.DockStyle.Left;
            this.notePictureBox.Image = global::MelriVio.Properties.Resources.info_16x16;
            this.notePictureBox.Location = new System.Drawing.Point(75, 0);
            this.notePictureBox.Name = "notePictureBox";
            this.notePictureBox.Size = new System.Drawing.Size(23, 29);
            this.notePictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.notePictureBox.TabIndex = 6;
            this.notePictureBox.TabStop = false;
            this.notePictureBox.Visible = false;
            this.notePictureBox.Click += new System.EventHandler(this.notePictureBox_Click);
            // 
            // findPanel
            // 
            this.findPanel.Controls.Add(this.findButton);
            this.findPanel.Dock = System.Windows.Forms.DockStyle.Right;
            this.findPanel.Location = new System.Drawing.Point(411, 0);
            this.findPanel.Name = "findPanel";
            this.findPanel.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.findPanel.Size = new System.Drawing.Size(23, 29);
            this.findPanel.TabIndex = 2;
            // 
            // findButton
            // 
            this.findButton.Dock = System.Windows.Forms.DockStyle.Top;
            this.findButton.FlatAppearance.BorderSize = 0;
            this.findButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(216)))), ((int)(((byte)(107)))));
            this.findButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.findButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.findButton.Image = global::MelriVio.Properties.Resources.FindHS;
            this.findButton.Location = new System.Drawing.Point(0, 3);
            this.findButton.Name = "findButton";
            this.findButton.Size = new System.Drawing.Size(23, 23);
            this.findButton.TabIndex = 0;
            this.findButton.UseVisualStyleBackColor = true;
            this.findButton.Click += new System.EventHandler(this.findButton_Click);
            // 
            // titlePanel
            // 
            this.titlePanel.Controls.Add(this.itemLabel);
            this.titlePanel.Dock = System.Windows.Forms.DockStyle.Left;
            this.titlePanel.Location = new System.Drawing.Point(0, 0);
            this.titlePanel.Name = "titlePanel";
            this.titlePanel.Size = new System.Drawing.Size(75, 29);
            this.titlePanel.TabIndex = 0;
            // 
            // newPanel
            // 
            this.newPanel.Controls.Add(this.addNewButton);
            this.newPanel.Dock = System.Windows.Forms.DockStyle.Right;
            this.newPanel.Location = new System.Drawing.Point(434, 0);
            this.newPanel.Name = "newPanel";
            this.newPanel.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.newPanel.Size = new System.Drawing.Size(23, 29);
            this.newPanel.TabIndex = 3;
            // 
            // addNewButton
            // 
            this.addNewButton.Dock = System.Windows.Forms.DockStyle.Top;
            this.addNewButton.FlatAppearance.BorderSize = 0;
            this.addNewButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(216)))), ((int)(((byte)(107)))));
            this.addNewButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.addNewButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.addNewButton.Image = global::MelriVio.Properties.Resources.Asterick_16x16;
            this.addNewButton.Location = new System.Drawing.Point(0, 3);
            this.addNewButton.Name = "addNewButton";
            this.addNewButton.Size = new System.Drawing.Size(23, 23);
            this.addNewButton.TabIndex = 0;
            this.addNewButton.UseVisualStyleBackColor = true;
            this.addNewButton.Click += new System.EventHandler(this.addNewButton_Click);
            // 
            // panel5
            // 
            this.panel5.Controls.Add(this.toggleButton);
            this.panel5.Dock = System.Windows.Forms.DockStyle.Right;
            this.panel5.Location = new System.Drawing.Point(457, 0);
            this.panel5.Name = "panel5";
            this.panel5.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.panel5.Size = new System.Drawing.Size(23, 29);
            this.panel5.TabIndex = 4;
            // 
            // toggleButton
            // 
            this.toggleButton.Dock = System.Windows.Forms.DockStyle.Top;
            this.toggleButton.FlatAppearance.BorderSize = 0;
            this.toggleButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(216)))), ((int)(((byte)(107)))));
            this.toggleButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            this.toggleButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.toggleButton.Image = global::MelriVio.Properties.Resources.down_chevron_16x16;
            this.toggleButton.Location = new System.Drawing.Point(0, 3);
            this.toggleButton.Name = "toggleButton";
            this.toggleButton.Size = new System.Drawing.Size(23, 23);
            this.toggleButton.TabIndex = 0;
            this.toggleButton.UseVisualStyleBackColor = true;
            this.toggleButton.Click += new System.EventHandler(this.toggleButton_Click);
            // 
            // ServiceItemLinkUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.detailsPanel);
            this.Controls.Add(this.inspectionPanel);
            this.Controls.Add(this.panel1);
            this.Name = "ServiceItemLinkUserControl";
            this.Size = new System.Drawing.Size(480, 130);
            this.Load += new System.EventHandler(this.ServiceItemLinkUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.serviceItemBindingSource)).EndInit();
            this.detailsPanel.ResumeLayout(false);
            this.panel4.ResumeLayout(false);
            this.panel4.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.modelYearNumericUpDown)).EndInit();
            this.inspectionPanel.ResumeLayout(false);
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.linkPanel.ResumeLayout(false);
            this.linkPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.notePictureBox)).EndInit();
            this.findPanel.ResumeLayout(false);
            this.titlePanel.ResumeLayout(false);
            this.titlePanel.PerformLayout();
            this.newPanel.ResumeLayout(false);
            this.panel5.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Panel linkPanel;
        private LinkTextBox itemTextBox;
        private System.Windows.Forms.Panel findPanel;
        private System.Windows.Forms.Button findButton;
        private System.Windows.Forms.Panel titlePanel;
        private System.Windows.Forms.Panel newPanel;
        private System.Windows.Forms.Button addNewButton;
        private System.Windows.Forms.BindingSource serviceItemBindingSource;
        private System.Windows.Forms.Panel inspectionPanel;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.DateTimePicker lastServicedDateTimePicker;
        private System.Windows.Forms.DateTimePicker inspectionDueDateTimePicker;
        private System.Windows.Forms.Panel detailsPanel;
        private System.Windows.Forms.Panel panel4;
        private System.Windows.Forms.TextBox counterTextBox;
        private System.Windows.Forms.TextBox plateNumberTextBox;
        private System.Windows.Forms.TextBox serialNumberTextBox;
        private System.Windows.Forms.NumericUpDown modelYearNumericUpDown;
        private System.Windows.Forms.TextBox modelTextBox;
        private System.Windows.Forms.TextBox makeTextBox;
        private System.Windows.Forms.Panel panel5;
        private System.Windows.Forms.Button toggleButton;
        private System.Windows.Forms.PictureBox notePictureBox;
        private System.Windows.Forms.Label serialNumberLabel;
        private System.Windows.Forms.Label counterLabel;
        private System.Windows.Forms.Label plateNumberLabel;
        private System.Windows.Forms.Label itemLabel;
    }
}
