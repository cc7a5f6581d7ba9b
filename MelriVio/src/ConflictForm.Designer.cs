namespace MelriVio
{
    partial class ConflictForm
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
            this.messageLabel = new System.Windows.Forms.Label();
            this.conflictsListView = new System.Windows.Forms.ListView();
            this.itemColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.fieldColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.yourValueColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.databaseValueColumnHeader = new System.Windows.Forms.ColumnHeader();
            this.buttonPanel = new System.Windows.Forms.Panel();
            this.keepButton = new System.Windows.Forms.Button();
            this.reloadButton = new System.Windows.Forms.Button();
            this.buttonPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // messageLabel
            // 
            this.messageLabel.Dock = System.Windows.Forms.DockStyle.Top;
            this.messageLabel.Location = new System.Drawing.Point(10, 10);
            this.messageLabel.Name = "messageLabel";
            this.messageLabel.Size = new System.Drawing.Size(540, 36);
            this.messageLabel.TabIndex = 0;
            this.messageLabel.Text = "Another user changed these records after you opened them.";
            // 
            // conflictsListView
            // 
            this.conflictsListView.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            this.itemColumnHeader,
            this.fieldColumnHeader,
            this.yourValueColumnHeader,
            this.databaseValueColumnHeader});
            this.conflictsListView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.conflictsListView.FullRowSelect = true;
            this.conflictsListView.Location = new System.Drawing.Point(10, 46);
            this.conflictsListView.Name = "conflictsListView";
            this.conflictsListView.Size = new System.Drawing.Size(540, 224);
            this.conflictsListView.TabIndex = 1;
            this.conflictsListView.View = System.Windows.Forms.View.Details;
            this.itemColumnHeader.Text = "Item";
            this.itemColumnHeader.Width = 110;
            this.fieldColumnHeader.Text = "Field";
            this.fieldColumnHeader.Width = 130;
            this.yourValueColumnHeader.Text = "Your value";
            this.yourValueColumnHeader.Width = 140;
            this.databaseValueColumnHeader.Text = "Database value";
            this.databaseValueColumnHeader.Width = 140;
            // 
            // buttonPanel
            // 
            this.buttonPanel.Controls.Add(this.keepButton);
            this.buttonPanel.Controls.Add(this.reloadButton);
            this.buttonPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.buttonPanel.Location = new System.Drawing.Point(10, 270);
            this.buttonPanel.Name = "buttonPanel";
            this.buttonPanel.Size = new System.Drawing.Size(540, 40);
            this.buttonPanel.TabIndex = 2;
            // 
            // keepButton
            // 
            this.keepButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.keepButton.Location = new System.Drawing.Point(284, 10);
            this.keepButton.Name = "keepButton";
            this.keepButton.Size = new System.Drawing.Size(120, 26);
            this.keepButton.TabIndex = 0;
            this.keepButton.Text = "Keep my changes";
            this.keepButton.Click += new System.EventHandler(this.keepButton_Click);
            // 
            // reloadButton
            // 
            this.reloadButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.reloadButton.Location = new System.Drawing.Point(414, 10);
            this.reloadButton.Name = "reloadButton";
            this.reloadButton.Size = new System.Drawing.Size(120, 26);
            this.reloadButton.TabIndex = 1;
            this.reloadButton.Text = "Discard my changes";
            this.reloadButton.Click += new System.EventHandler(this.reloadButton_Click);
            // 
            // ConflictForm
            // 
            this.AcceptButton = this.keepButton;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.reloadButton;
            this.ClientSize = new System.Drawing.Size(560, 320);
            this.Controls.Add(this.conflictsListView);
            this.Controls.Add(this.messageLabel);
            this.Controls.Add(this.buttonPanel);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.MinimizeBox = false;
            this.Name = "ConflictForm";
            this.Padding = new System.Windows.Forms.Padding(10);
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Changes Conflict";
            this.buttonPanel.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Label messageLabel;
        private System.Windows.Forms.ListView conflictsListView;
        private System.Windows.Forms.ColumnHeader itemColumnHeader;
        private System.Windows.Forms.ColumnHeader fieldColumnHeader;
        private System.Windows.Forms.ColumnHeader yourValueColumnHeader;
        private System.Windows.Forms.ColumnHeader databaseValueColumnHeader;
        private System.Windows.Forms.Panel buttonPanel;
        private System.Windows.Forms.Button keepButton;
        private System.Windows.Forms.Button reloadButton;
    }
}
