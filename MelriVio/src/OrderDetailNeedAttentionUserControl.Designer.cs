namespace MelriVio
{
    partial class OrderDetailNeedAttentionUserControl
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
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            this.bindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.orderDetailNeedAttentionsDataGridView = new MelriVio.BoundDataGridView();
            this.descriptionDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.resolvedDataGridViewCheckBoxColumn = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.showAlertDataGridViewCheckBoxColumn = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.printOnOrderDataGridViewCheckBoxColumn = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.ignoreDataGridViewCheckBoxColumn = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.commentDataGridViewTextBoxColumn = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.moveUpToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.moveDownToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
            ((System.ComponentModel.ISupportInitialize)(this.bindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.orderDetailNeedAttentionsDataGridView)).BeginInit();
            this.contextMenuStrip1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
            this.SuspendLayout();
            // 
            // bindingSource
            // 
            this.bindingSource.DataSource = typeof(global::MelriVio.Data.OrderDetailNeedAttention);
            this.bindingSource.AddingNew += new System.ComponentModel.AddingNewEventHandler(this.orderDetailNeedAttentionBindingSource_AddingNew);
            this.bindingSource.DataError += new System.Windows.Forms.BindingManagerDataErrorEventHandler(this.orderDetailNeedAttentionBindingSource_DataError);
            this.bindingSource.CurrentItemChanged += new System.EventHandler(this.orderDetailNeedAttentionBindingSource_CurrentItemChanged);
            // 
            // orderDetailNeedAttentionsDataGridView
            // 
            this.orderDetailNeedAttentionsDataGridView.AutoGenerateColumns = false;
            this.orderDetailNeedAttentionsDataGridView.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells;
            this.orderDetailNeedAttentionsDataGridView.BackgroundColor = System.Drawing.SystemColors.Window;
            this.orderDetailNeedAttentionsDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None;
            this.orderDetailNeedAttentionsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.orderDetailNeedAttentionsDataGridView.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.descriptionDataGridViewTextBoxColumn,
            this.resolvedDataGridViewCheckBoxColumn,
            this.showAlertDataGridViewCheckBoxColumn,
            this.printOnOrderDataGridViewCheckBoxColumn,
            this.ignoreDataGridViewCheckBoxColumn,
            this.commentDataGridViewTextBoxColumn});
            this.orderDetailNeedAttentionsDataGridView.ContextMenuStrip = this.contextMenuStrip1;
            this.orderDetailNeedAttentionsDataGridView.DataSource = this.bindingSource;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.orderDetailNeedAttentionsDataGridView.DefaultCellStyle = dataGridViewCellStyle1;
            this.orderDetailNeedAttentionsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.orderDetailNeedAttentionsDataGridView.GridColor = System.Drawing.SystemColors.ControlLight;
            this.orderDetailNeedAttentionsDataGridView.Location = new System.Drawing.Point(0, 0);
            this.orderDetailNeedAttentionsDataGridView.Name = "orderDetailNeedAttentionsDataGridView";
            this.orderDetailNeedAttentionsDataGridView.Size = new System.Drawing.Size(739, 410);
            this.orderDetailNeedAttentionsDataGridView.TabIndex = 1;
            this.orderDetailNeedAttentionsDataGridView.EditingControlShowing += new System.Windows.Forms.DataGridViewEditingControlShowingEventHandler(this.orderDetailNeedAttentionsDataGridView_EditingControlShowing);
            // 
            // descriptionDataGridViewTextBoxColumn
            // 
            this.descriptionDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.descriptionDataGridViewTextBoxColumn.DataPropertyName = "Description";
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.descriptionDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle2;
            this.descriptionDataGridViewTextBoxColumn.FillWeight = 40F;
            this.descriptionDataGridViewTextBoxColumn.HeaderText = "Description";
            this.descriptionDataGridViewTextBoxColumn.Name = "descriptionDataGridViewTextBoxColumn";
            // 
            // resolvedDataGridViewCheckBoxColumn
            // 
            this.resolvedDataGridViewCheckBoxColumn.DataPropertyName = "Resolved";
            this.resolvedDataGridViewCheckBoxColumn.HeaderText = "Resolved";
            this.resolvedDataGridViewCheckBoxColumn.MinimumWidth = 55;
            this.resolvedDataGridViewCheckBoxColumn.Name = "resolvedDataGridViewCheckBoxColumn";
            this.resolvedDataGridViewCheckBoxColumn.Width = 55;
            // 
            // showAlertDataGridViewCheckBoxColumn
            // 
            this.showAlertDataGridViewCheckBoxColumn.DataPropertyName = "ShowAlert";
            this.showAlertDataGridViewCheckBoxColumn.HeaderText = "Alert";
            this.showAlertDataGridViewCheckBoxColumn.MinimumWidth = 55;
            this.showAlertDataGridViewCheckBoxColumn.Name = "showAlertDataGridViewCheckBoxColumn";
            this.showAlertDataGridViewCheckBoxColumn.ToolTipText = "Show alert";
            this.showAlertDataGridViewCheckBoxColumn.Width = 55;
            // 
            // printOnOrderDataGridViewCheckBoxColumn
            // 
            this.printOnOrderDataGridViewCheckBoxColumn.DataPropertyName = "PrintOnOrder";
            this.printOnOrderDataGridViewCheckBoxColumn.HeaderText = "Print";
            this.printOnOrderDataGridViewCheckBoxColumn.MinimumWidth = 55;
            this.printOnOrderDataGridViewCheckBoxColumn.Name = "printOnOrderDataGridViewCheckBoxColumn";
            this.printOnOrderDataGridViewCheckBoxColumn.ToolTipText = "Print on order";
            this.printOnOrderDataGridViewCheckBoxColumn.Width = 55;
            // 
            // ignoreDataGridViewCheckBoxColumn
            // 
            this.ignoreDataGridViewCheckBoxColumn.DataPropertyName = "Ignore";
            this.ignoreDataGridViewCheckBoxColumn.HeaderText = "Ignore";
            this.ignoreDataGridViewCheckBoxColumn.MinimumWidth = 55;
            this.ignoreDataGridViewCheckBoxColumn.Name = "ignoreDataGridViewCheckBoxColumn";
            this.ignoreDataGridViewCheckBoxColumn.Width = 55;
            // 
            // commentDataGridViewTextBoxColumn
            // 
            this.commentDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.commentDataGridViewTextBoxColumn.DataPropertyName = "Comment";
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.commentDataGridViewTextBoxColumn.DefaultCellStyle = dataGridViewCellStyle3;
            this.commentDataGridViewTextBoxColumn.FillWeight = 60F;
            this.commentDataGridViewTextBoxColumn.HeaderText = "Comment";
            this.commentDataGridViewTextBoxColumn.Name = "commentDataGridViewTextBoxColumn";
            // 
            // contextMenuStrip1
            // 
            this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.moveUpToolStripMenuItem,
            this.moveDownToolStripMenuItem});
            this.contextMenuStrip1.Name = "contextMenuStrip1";
            this.contextMenuStrip1.Size = new System.Drawing.Size(153, 70);
            // 
            // moveUpToolStripMenuItem
            // 
            this.moveUpToolStripMenuItem.Image = global::MelriVio.Properties.Resources.up;
            this.moveUpToolStripMenuItem.Name = "moveUpToolStripMenuItem";
            this.moveUpToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.moveUpToolStripMenuItem.Text = "Move Up";
            this.moveUpToolStripMenuItem.Click += new System.EventHandler(this.moveUpToolStripMenuItem_Click);
            // 
            // moveDownToolStripMenuItem
            // 
            this.moveDownToolStripMenuItem.Image = global::MelriVio.Properties.Resources.down;
            this.moveDownToolStripMenuItem.Name = "moveDownToolStripMenuItem";
            this.moveDownToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.moveDownToolStripMenuItem.Text = "Move Down";
            this.moveDownToolStripMenuItem.Click += new System.EventHandler(this.moveDownToolStripMenuItem_Click);
            // 
            // nHunspellTextBoxExtender1
            // 
            this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
            this.nHunspellTextBoxExtender1.NumberofSuggestions = NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers.Five;
            this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
            this.nHunspellTextBoxExtender1.SpellAsYouType = true;
            // 
            // OrderDetailNeedAttentionUserControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.orderDetailNeedAttentionsDataGridView);
            this.Name = "OrderDetailNeedAttentionUserControl";
            this.Size = new System.Drawing.Size(739, 410);
            ((System.ComponentModel.ISupportInitialize)(this.bindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.orderDetailNeedAttentionsDataGridView)).EndInit();
            this.contextMenuStrip1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.BindingSource bindingSource;
        private MelriVio.BoundDataGridView orderDetailNeedAttentionsDataGridView;
        private System.Windows.Forms.DataGridViewTextBoxColumn descriptionDataGridViewTextBoxColumn;
        private System.Windows.Forms.DataGridViewCheckBoxColumn resolvedDataGridViewCheckBoxColumn;
        private System.Windows.Forms.DataGridViewCheckBoxColumn showAlertDataGridViewCheckBoxColumn;
        private System.Windows.Forms.DataGridViewCheckBoxColumn printOnOrderDataGridViewCheckBoxColumn;
        private System.Windows.Forms.DataGridViewCheckBoxColumn ignoreDataGridViewCheckBoxColumn;
        private System.Windows.Forms.DataGridViewTextBoxColumn commentDataGridViewTextBoxColumn;
        private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
        private System.Windows.Forms.ToolStripMenuItem moveUpToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem moveDownToolStripMenuItem;
        private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;

    }
}
