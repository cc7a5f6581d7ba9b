/*
 * Collects a trimmed void reason of at most 255 characters. OK keeps the dialog open with a
 * warning while the reason is blank, and otherwise closes it with DialogResult.OK. Cancel and Esc
 * close it with DialogResult.Cancel through the button's DialogResult and the form's CancelButton.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Asks why an order is voided; OK needs a reason, Cancel stops the void.
    /// </summary>
    public class VoidReasonForm : Form
    {
        private TextBox reasonTextBox;
        private Button okButton;
        private Button cancelButton;

        public VoidReasonForm()
        {
            InitializeComponent();
        }

        public string Reason
        {
            // Trimmed, so a reason of only spaces counts as empty, and leading or trailing spaces
            // are dropped.
            get { return reasonTextBox.Text.Trim(); }
            set { reasonTextBox.Text = value; }
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            if (Reason.Length == 0)
            {
                MessageBox.Show(this, "Enter the reason for voiding.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                reasonTextBox.Focus();
                return;
            }
            // Setting DialogResult closes a dialog that was opened with ShowDialog.
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            var reasonLabel = new Label();
            this.reasonTextBox = new TextBox();
            this.okButton = new Button();
            this.cancelButton = new Button();
            this.SuspendLayout();
            // 
            // reasonLabel
            // 
            reasonLabel.AutoSize = true;
            reasonLabel.Location = new System.Drawing.Point(12, 12);
            reasonLabel.Text = "Reason:";
            // 
            // reasonTextBox
            // 
            this.reasonTextBox.Location = new System.Drawing.Point(12, 30);
            this.reasonTextBox.MaxLength = 255;
            this.reasonTextBox.Multiline = true;
            this.reasonTextBox.Name = "reasonTextBox";
            this.reasonTextBox.Size = new System.Drawing.Size(360, 60);
            this.reasonTextBox.TabIndex = 0;
            // 
            // okButton
            // 
            this.okButton.Location = new System.Drawing.Point(216, 100);
            this.okButton.Name = "okButton";
            this.okButton.TabIndex = 1;
            this.okButton.Text = "OK";
            this.okButton.Click += new EventHandler(this.okButton_Click);
            // 
            // cancelButton
            // 
            this.cancelButton.DialogResult = DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(297, 100);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.TabIndex = 2;
            this.cancelButton.Text = "Cancel";
            // 
            // VoidReasonForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(384, 135);
            this.Controls.Add(reasonLabel);
            this.Controls.Add(this.reasonTextBox);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.cancelButton);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "VoidReasonForm";
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Void";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
