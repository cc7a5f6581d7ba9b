namespace MelriVio
{
    partial class NewInteractionWizardForm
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
            this.customerPanel = new System.Windows.Forms.Panel();
            this.customerLabel = new System.Windows.Forms.Label();
            this.findTextBox = new System.Windows.Forms.TextBox();
            this.findButton = new System.Windows.Forms.Button();
            this.newCustomerButton = new System.Windows.Forms.Button();
            this.customerListBox = new System.Windows.Forms.ListBox();
            this.serviceItemPanel = new System.Windows.Forms.Panel();
            this.serviceItemLabel = new System.Windows.Forms.Label();
            this.serviceItemListBox = new System.Windows.Forms.ListBox();
            this.documentPanel = new System.Windows.Forms.Panel();
            this.documentLabel = new System.Windows.Forms.Label();
            this.estimateRadioButton = new System.Windows.Forms.RadioButton();
            this.orderRadioButton = new System.Windows.Forms.RadioButton();
            this.backButton = new System.Windows.Forms.Button();
            this.nextButton = new System.Windows.Forms.Button();
            this.cancelButton = new System.Windows.Forms.Button();
            this.customerPanel.SuspendLayout();
            this.serviceItemPanel.SuspendLayout();
            this.documentPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // customerPanel
            // 
            this.customerPanel.Controls.Add(this.customerLabel);
            this.customerPanel.Controls.Add(this.findTextBox);
            this.customerPanel.Controls.Add(this.findButton);
            this.customerPanel.Controls.Add(this.newCustomerButton);
            this.customerPanel.Controls.Add(this.customerListBox);
            this.customerPanel.Location = new System.Drawing.Point(0, 0);
            this.customerPanel.Name = "customerPanel";
            this.customerPanel.Size = new System.Drawing.Size(420, 260);
            this.customerLabel.AutoSize = true;
            this.customerLabel.Location = new System.Drawing.Point(12, 12);
            this.customerLabel.Name = "customerLabel";
            this.customerLabel.Text = "Find the customer (name, phone or e-mail):";
            this.findTextBox.Location = new System.Drawing.Point(12, 32);
            this.findTextBox.Name = "findTextBox";
            this.findTextBox.Size = new System.Drawing.Size(234, 22);
            this.findTextBox.TabIndex = 0;
            this.findButton.Location = new System.Drawing.Point(252, 31);
            this.findButton.Name = "findButton";
            this.findButton.Size = new System.Drawing.Size(75, 25);
            this.findButton.TabIndex = 1;
            this.findButton.Text = "&Find";
            this.findButton.Click += new System.EventHandler(this.findButton_Click);
            this.newCustomerButton.Location = new System.Drawing.Point(333, 31);
            this.newCustomerButton.Name = "newCustomerButton";
            this.newCustomerButton.Size = new System.Drawing.Size(75, 25);
            this.newCustomerButton.TabIndex = 2;
            this.newCustomerButton.Text = "New...";
            this.newCustomerButton.Click += new System.EventHandler(this.newCustomerButton_Click);
            this.customerListBox.DisplayMember = "FullName";
            this.customerListBox.Location = new System.Drawing.Point(12, 62);
            this.customerListBox.Name = "customerListBox";
            this.customerListBox.Size = new System.Drawing.Size(396, 186);
            this.customerListBox.TabIndex = 3;
            this.customerListBox.SelectedIndexChanged += new System.EventHandler(this.customerListBox_SelectedIndexChanged);
            // 
            // serviceItemPanel
            // 
            this.serviceItemPanel.Controls.Add(this.serviceItemLabel);
            this.serviceItemPanel.Controls.Add(this.serviceItemListBox);
            this.serviceItemPanel.Location = new System.Drawing.Point(0, 0);
            this.serviceItemPanel.Name = "serviceItemPanel";
            this.serviceItemPanel.Size = new System.Drawing.Size(420, 260);
            this.serviceItemLabel.AutoSize = true;
            this.serviceItemLabel.Location = new System.Drawing.Point(12, 12);
            this.serviceItemLabel.Name = "serviceItemLabel";
            this.serviceItemLabel.Text = "Which of the customer's service items is it about?";
            this.serviceItemListBox.DisplayMember = "Value";
            this.serviceItemListBox.ValueMember = "Key";
            this.serviceItemListBox.Location = new System.Drawing.Point(12, 32);
            this.serviceItemListBox.Name = "serviceItemListBox";
            this.serviceItemListBox.Size = new System.Drawing.Size(396, 216);
            this.serviceItemListBox.TabIndex = 0;
            // 
            // documentPanel
            // 
            this.documentPanel.Controls.Add(this.documentLabel);
            this.documentPanel.Controls.Add(this.estimateRadioButton);
            this.documentPanel.Controls.Add(this.orderRadioButton);
            this.documentPanel.Location = new System.Drawing.Point(0, 0);
            this.documentPanel.Name = "documentPanel";
            this.documentPanel.Size = new System.Drawing.Size(420, 260);
            this.documentLabel.AutoSize = true;
            this.documentLabel.Location = new System.Drawing.Point(12, 12);
            this.documentLabel.Name = "documentLabel";
            this.documentLabel.Text = "Start:";
            this.estimateRadioButton.AutoSize = true;
            this.estimateRadioButton.Location = new System.Drawing.Point(24, 36);
            this.estimateRadioButton.Name = "estimateRadioButton";
            this.estimateRadioButton.TabIndex = 0;
            this.estimateRadioButton.Text = "an &estimate";
            this.orderRadioButton.AutoSize = true;
            this.orderRadioButton.Location = new System.Drawing.Point(24, 60);
            this.orderRadioButton.Name = "orderRadioButton";
            this.orderRadioButton.TabIndex = 1;
            this.orderRadioButton.Text = "an &order";
            // 
            // buttons
            // 
            this.backButton.Location = new System.Drawing.Point(171, 268);
            this.backButton.Name = "backButton";
            this.backButton.Size = new System.Drawing.Size(75, 25);
            this.backButton.TabIndex = 4;
            this.backButton.Text = "< &Back";
            this.backButton.Click += new System.EventHandler(this.backButton_Click);
            this.nextButton.Location = new System.Drawing.Point(252, 268);
            this.nextButton.Name = "nextButton";
            this.nextButton.Size = new System.Drawing.Size(75, 25);
            this.nextButton.TabIndex = 5;
            this.nextButton.Click += new System.EventHandler(this.nextButton_Click);
            this.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(333, 268);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(75, 25);
            this.cancelButton.TabIndex = 6;
            this.cancelButton.Text = "Cancel";
            // 
            // NewInteractionWizardForm
            // 
            this.AcceptButton = this.findButton;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(420, 305);
            this.Controls.Add(this.customerPanel);
            this.Controls.Add(this.serviceItemPanel);
            this.Controls.Add(this.documentPanel);
            this.Controls.Add(this.backButton);
            this.Controls.Add(this.nextButton);
            this.Controls.Add(this.cancelButton);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "NewInteractionWizardForm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "New Interaction";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.NewInteractionWizardForm_FormClosed);
            this.customerPanel.ResumeLayout(false);
            this.customerPanel.PerformLayout();
            this.serviceItemPanel.ResumeLayout(false);
            this.serviceItemPanel.PerformLayout();
            this.documentPanel.ResumeLayout(false);
            this.documentPanel.PerformLayout();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.Panel customerPanel;
        private System.Windows.Forms.Label customerLabel;
        private System.Windows.Forms.TextBox findTextBox;
        private System.Windows.Forms.Button findButton;
        private System.Windows.Forms.Button newCustomerButton;
        private System.Windows.Forms.ListBox customerListBox;
        private System.Windows.Forms.Panel serviceItemPanel;
        private System.Windows.Forms.Label serviceItemLabel;
        private System.Windows.Forms.ListBox serviceItemListBox;
        private System.Windows.Forms.Panel documentPanel;
        private System.Windows.Forms.Label documentLabel;
        private System.Windows.Forms.RadioButton estimateRadioButton;
        private System.Windows.Forms.RadioButton orderRadioButton;
        private System.Windows.Forms.Button backButton;
        private System.Windows.Forms.Button nextButton;
        private System.Windows.Forms.Button cancelButton;
    }
}
