namespace MelriVio
{
    partial class LabourUserControl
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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.Label salesCategoryIdLabel;
            System.Windows.Forms.Label codeLabel;
            System.Windows.Forms.Label descriptionLabel;
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            this.labourItemBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.labourItemDataGridView = new BoundDataGridView();
            this.labourItemCodeColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.labourItemDescriptionColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.labourItemInactiveColumn = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.salesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.labourSubItemsDataGridView = new BoundDataGridView();
            this.labourSubItemDescriptionColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.labourSubItemAllowedHoursColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.labourSubItemAmountColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.labourSubItemInactiveColumn = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.dottedLabel2 = new MelriVio.DottedLabel();
            this.panel1 = new System.Windows.Forms.Panel();
            this.inactiveCheckBox = new System.Windows.Forms.CheckBox();
            this.descriptionTextBox = new System.Windows.Forms.TextBox();
            this.codeTextBox = new System.Windows.Forms.TextBox();
            this.salesCategoryIdComboBox = new System.Windows.Forms.ComboBox();
            salesCategoryIdLabel = new System.Windows.Forms.Label();
            codeLabel = new System.Windows.Forms.Label();
            descriptionLabel = new System.Windows.Forms.Label();
            ((System.ComponentModel.ISupportInitialize)(this.labourItemBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.labourItemDataGridView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.salesCategoryBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.labourSubItemsDataGridView)).BeginInit();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // salesCategoryIdLabel
            // 
            salesCategoryIdLabel.AutoSize = true;
            salesCategoryIdLabel.Location = new System.Drawing.Point(3, 62);
            salesCategoryIdLabel.Name = "salesCategoryIdLabel";
            salesCategoryIdLabel.Size = new System.Drawing.Size(85, 13);
            salesCategoryIdLabel.TabIndex = 0;
            salesCategoryIdLabel.Text = "Sales Category:";
            // 
            // codeLabel
            // 
            codeLabel.AutoSize = true;
            codeLabel.Location = new System.Drawing.Point(3, 6);
            codeLabel.Name = "codeLabel";
            codeLabel.Size = new System.Drawing.Size(37, 13);
            codeLabel.TabIndex = 2;
            codeLabel.Text = "Code:";
            // 
            // descriptionLabel
            // 
            descriptionLabel.AutoSize = true;
            descriptionLabel.Location = new System.Drawing.Point(3, 34);
            descriptionLabel.Name = "descriptionLabel";
            descriptionLabel.Size = new System.Drawing.Size(69, 13);
            descriptionLabel.TabIndex = 4;
            descriptionLabel.Text = "Description:";
            // 
            // labourItemBindingSource
            // 
            this.labourItemBindingSource.DataSource = typeof(MelriVio.Data.LabourItem);
            this.labourItemBindingSource.AddingNew += new System.ComponentModel.AddingNewEventHandler(this.labourItemBindingSource_AddingNew);
            this.labourItemBindingSource.CurrentChanged += new System.EventHandler(this.labourItemBindingSource_CurrentChanged);
            this.labourItemBindingSource.CurrentItemChanged += new System.EventHandler(this.labourItemBindingSource_CurrentItemChanged);
            // 
            // labourItemDataGridView
            // 
            this.labourItemDataGridView.AutoGenerateColumns = false;
            this.labourItemDataGridView.BackgroundColor = System.Drawing.SystemColors.Window;
            this.labourItemDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.labourItemDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.labourItemDataGridView.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.labourItemCodeColumn,
            this.labourItemDescriptionColumn,
            this.labourItemInactiveColumn});
            this.labourItemDataGridView.DataSource = this.labourItemBindingSource;
            this.labourItemDataGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.labourItemDataGridView.GridColor = System.Drawing.SystemColors.ControlLight;
            this.labourItemDataGridView.Location = new System.Drawing.Point(0, 0);
            this.labourItemDataGridView.MultiSelect = false;
            this.labourItemDataGridView.Name = "labourItemDataGridView";
            this.labourItemDataGridView.Size = new System.Drawing.Size(385, 488);
            this.labourItemDataGridView.TabIndex = 1;
            this.labourItemDataGridView.DataError += new System.Windows.Forms.DataGridViewDataErrorEventHandler(this.labourItemDataGridView_DataError);
            this.labourItemDataGridView.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.labourItemDataGridView_UserDeletingRow);
            // 
            // labourItemCodeColumn
            // 
            this.labourItemCodeColumn.DataPropertyName = "Code";
            this.labourItemCodeColumn.HeaderText = "Code";
            this.labourItemCodeColumn.MinimumWidth = 50;
            this.labourItemCodeColumn.Name = "labourItemCodeColumn";
            this.labourItemCodeColumn.Width = 50;
            // 
            // labourItemDescriptionColumn
            // 
            this.labourItemDescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.labourItemDescriptionColumn.DataPropertyName = "Description";
            this.labourItemDescriptionColumn.HeaderText = "Description";
            this.labourItemDescriptionColumn.Name = "labourItemDescriptionColumn";
            // 
            // labourItemInactiveColumn
            // 
            this.labourItemInactiveColumn.DataPropertyName = "Inactive";
            this.labourItemInactiveColumn.HeaderText = "Inactive";
            this.labourItemInactiveColumn.MinimumWidth = 65;
            this.labourItemInactiveColumn.Name = "labourItemInactiveColumn";
            this.labourItemInactiveColumn.Width = 65;
            // 
            // salesCategoryBindingSource
            // 
            this.salesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(10, 10);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.labourItemDataGridView);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.AutoScroll = true;
            this.splitContainer1.Panel2.Controls.Add(this.labourSubItemsDataGridView);
            this.splitContainer1.Panel2.Controls.Add(this.dottedLabel2);
            this.splitContainer1.Panel2.Controls.Add(this.panel1);
            this.splitContainer1.Size = new System.Drawing.Size(780, 488);
            this.splitContainer1.SplitterDistance = 385;
            this.splitContainer1.SplitterWidth = 10;
            this.splitContainer1.TabIndex = 2;
            // 
            // labourSubItemsDataGridView
            // 
            this.labourSubItemsDataGridView.AutoGenerateColumns = false;
            this.labourSubItemsDataGridView.BackgroundColor = System.Drawing.SystemColors.Window;
            this.labourSubItemsDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.labourSubItemsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.labourSubItemsDataGridView.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.labourSubItemDescriptionColumn,
            this.labourSubItemAllowedHoursColumn,
            this.labourSubItemAmountColumn,
            this.labourSubItemInactiveColumn});
            this.labourSubItemsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.labourSubItemsDataGridView.GridColor = System.Drawing.SystemColors.ControlLight;
            this.labourSubItemsDataGridView.Location = new System.Drawing.Point(0, 138);
            this.labourSubItemsDataGridView.Name = "labourSubItemsDataGridView";
            this.labourSubItemsDataGridView.Size = new System.Drawing.Size(385, 350);
            this.labourSubItemsDataGridView.TabIndex = 0;
            this.labourSubItemsDataGridView.CellLeave += new System.Windows.Forms.DataGridViewCellEventHandler(this.labourSubItemsDataGridView_CellLeave);
            this.labourSubItemsDataGridView.CellValidated += new System.Windows.Forms.DataGridViewCellEventHandler(this.labourSubItemsDataGridView_CellValidated);
            this.labourSubItemsDataGridView.DataError += new System.Windows.Forms.DataGridViewDataErrorEventHandler(this.labourSubItemsDataGridView_DataError);
            this.labourSubItemsDataGridView.UserDeletingRow += new System.Windows.Forms.DataGridViewRowCancelEventHandler(this.labourSubItemsDataGridView_UserDeletingRow);
            // 
            // labourSubItemDescriptionColumn
            // 
            this.labourSubItemDescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.labourSubItemDescriptionColumn.DataPropertyName = "Description";
            this.labourSubItemDescriptionColumn.HeaderText = "Description";
            this.labourSubItemDescriptionColumn.Name = "labourSubItemDescriptionColumn";
            // 
            // labourSubItemAllowedHoursColumn
            // 
            this.labourSubItemAllowedHoursColumn.DataPropertyName = "AllowedHours";
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle1.Format = "N2";
            dataGridViewCellStyle1.NullValue = null;
            this.labourSubItemAllowedHoursColumn.DefaultCellStyle = dataGridViewCellStyle1;
            this.labourSubItemAllowedHoursColumn.HeaderText = "Hours";
            this.labourSubItemAllowedHoursColumn.MinimumWidth = 65;
            this.labourSubItemAllowedHoursColumn.Name = "labourSubItemAllowedHoursColumn";
            this.labourSubItemAllowedHoursColumn.ToolTipText = "Allowed Hours";
            this.labourSubItemAllowedHoursColumn.Width = 65;
            // 
            // labourSubItemAmountColumn
            // 
            this.labourSubItemAmountColumn.DataPropertyName = "Amount";
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight;
            dataGridViewCellStyle2.Format = "N2";
            dataGridViewCellStyle2.NullValue = null;
            this.labourSubItemAmountColumn.DefaultCellStyle = dataGridViewCellStyle2;
            this.labourSubItemAmountColumn.HeaderText = "Amount";
            this.labourSubItemAmountColumn.MinimumWidth = 65;
            this.labourSubItemAmountColumn.Name = "labourSubItemAmountColumn";
            this.labourSubItemAmountColumn.Width = 65;
            // 
            // labourSubItemInactiveColumn
            // 
            this.labourSubItemInactiveColumn.DataPropertyName = "Inactive";
            this.labourSubItemInactiveColumn.HeaderText = "Inactive";
            this.labourSubItemInactiveColumn.MinimumWidth = 65;
            this.labourSubItemInactiveColumn.Name = "labourSubItemInactiveColumn";
            this.labourSubItemInactiveColumn.Width = 65;
            // 
            // dottedLabel2
            // 
            this.dottedLabel2.Dock = System.Windows.Forms.DockStyle.Top;
            this.dottedLabel2.Location = new System.Drawing.Point(0, 118);
            this.dottedLabel2.Name = "dottedLabel2";
            this.dottedLabel2.Size = new System.Drawing.Size(385, 20);
            this.dottedLabel2.TabIndex = 3;
            this.dottedLabel2.Text = "Sub Items";
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.inactiveCheckBox);
            this.panel1.Controls.Add(descriptionLabel);
            this.panel1.Controls.Add(this.descriptionTextBox);
            this.panel1.Controls.Add(codeLabel);
            this.panel1.Controls.Add(this.codeTextBox);
            this.panel1.Controls.Add(salesCategoryIdLabel);
            this.panel1.Controls.Add(this.salesCategoryIdComboBox);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(385, 118);
            this.panel1.TabIndex = 1;
            // 
            // inactiveCheckBox
            // 
            this.inactiveCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.labourItemBindingSource, "Inactive", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.inactiveCheckBox.Location = new System.Drawing.Point(94, 86);
            this.inactiveCheckBox.Name = "inactiveCheckBox";
            this.inactiveCheckBox.Size = new System.Drawing.Size(104, 24);
            this.inactiveCheckBox.TabIndex = 7;
            this.inactiveCheckBox.Text = "Inactive";
            this.inactiveCheckBox.UseVisualStyleBackColor = true;
            // 
            // descriptionTextBox
            // 
            this.descriptionTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.descriptionTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.labourItemBindingSource, "Description", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.descriptionTextBox.Location = new System.Drawing.Point(94, 31);
            this.descriptionTextBox.Name = "descriptionTextBox";
            this.descriptionTextBox.Size = new System.Drawing.Size(288, 22);
            this.descriptionTextBox.TabIndex = 5;
            // 
            // codeTextBox
            // 
            this.codeTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.labourItemBindingSource, "Code", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.codeTextBox.Location = new System.Drawing.Point(94, 3);
            this.codeTextBox.Name = "codeTextBox";
            this.codeTextBox.Size = new System.Drawing.Size(100, 22);
            this.codeTextBox.TabIndex = 3;
            // 
            // salesCategoryIdComboBox
            // 
            this.salesCategoryIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.labourItemBindingSource, "SalesCategory", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
            this.salesCategoryIdComboBox.DataSource = this.salesCategoryBindingSource;
            this.salesCategoryIdComboBox.DisplayMember = "Name";
            this.salesCategoryIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.salesCategoryIdComboBox.FormattingEnabled = true;
            this.salesCategoryIdComboBox.Location = new System.Drawing.Point(94, 59);
            this.salesCategoryIdComboBox.Name = "salesCategoryIdComboBox";
            this.salesCategoryIdComboBox.Size = new System.Drawing.Size(206, 21);
            this.salesCategoryIdComboBox.TabIndex = 1;
            this.salesCategoryIdComboBox.ValueMember = "Id";
            // 
            // LabourUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitContainer1);
            this.Name = "LabourUserControl";
            this.Padding = new System.Windows.Forms.Padding(10);
            this.Size = new System.Drawing.Size(800, 508);
            this.Load += new System.EventHandler(this.LabourUserControl_Load);
            ((System.ComponentModel.ISupportInitialize)(this.labourItemBindingSource)).EndInit();
            // Bound once the binding source has left initialisation: Mono cannot resolve the
            // LabourSubItems member of a binding source that is still initialising.
            this.labourSubItemsDataGridView.DataMember = "LabourSubItems";
            this.labourSubItemsDataGridView.DataSource = this.labourItemBindingSource;
            ((System.ComponentModel.ISupportInitialize)(this.labourItemDataGridView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.salesCategoryBindingSource)).EndInit();
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.labourSubItemsDataGridView)).EndInit();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.BindingSource labourItemBindingSource;
        private BoundDataGridView labourItemDataGridView;
		private System.Windows.Forms.SplitContainer splitContainer1;
        private BoundDataGridView labourSubItemsDataGridView;
		private System.Windows.Forms.BindingSource salesCategoryBindingSource;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.DataGridViewTextBoxColumn labourItemCodeColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn labourItemDescriptionColumn;
        private System.Windows.Forms.DataGridViewCheckBoxColumn labourItemInactiveColumn;
        private DottedLabel dottedLabel2;
        private System.Windows.Forms.ComboBox salesCategoryIdComboBox;
        private System.Windows.Forms.DataGridViewTextBoxColumn labourSubItemDescriptionColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn labourSubItemAllowedHoursColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn labourSubItemAmountColumn;
        private System.Windows.Forms.DataGridViewCheckBoxColumn labourSubItemInactiveColumn;
        private System.Windows.Forms.CheckBox inactiveCheckBox;
        private System.Windows.Forms.TextBox descriptionTextBox;
        private System.Windows.Forms.TextBox codeTextBox;
    }
}
