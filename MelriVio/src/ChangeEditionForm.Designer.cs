namespace MelriVio
{
    partial class ChangeEditionForm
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
            this.editionLabel = new System.Windows.Forms.Label();
            this.editionComboBox = new System.Windows.Forms.ComboBox();
            this.restartLabel = new System.Windows.Forms.Label();
            this.okButton = new System.Windows.Forms.Button();
            this.cancelButton = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // editionLabel
            // 
            this.editionLabel.AutoSize = true;
            this.editionLabel.Location = new System.Drawing.Point(12, 19);
            this.editionLabel.Name = "editionLabel";
            this.editionLabel.TabIndex = 0;
            this.editionLabel.Text = "&Edition:";
            // 
            // editionComboBox
            // 
            this.editionComboBox.Location = new System.Drawing.Point(80, 16);
            this.editionComboBox.Name = "editionComboBox";
            this.editionComboBox.Size = new System.Drawing.Size(222, 21);
            this.editionComboBox.TabIndex = 1;
            // 
            // restartLabel
            // 
            this.restartLabel.Location = new System.Drawing.Point(12, 46);
            this.restartLabel.Name = "restartLabel";
            this.restartLabel.Size = new System.Drawing.Size(290, 30);
            this.restartLabel.TabIndex = 2;
            this.restartLabel.Text = "The new edition takes effect when the program is restarted.";
            this.restartLabel.Visible = false;
            // 
            // okButton
            // 
            this.okButton.Location = new System.Drawing.Point(146, 84);
            this.okButton.Name = "okButton";
            this.okButton.Size = new System.Drawing.Size(75, 25);
            this.okButton.TabIndex = 3;
            this.okButton.Text = "OK";
            this.okButton.Click += new System.EventHandler(this.okButton_Click);
            // 
            // cancelButton
            // 
            this.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(227, 84);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(75, 25);
            this.cancelButton.TabIndex = 4;
            this.cancelButton.Text = "Cancel";
            // 
            // ChangeEditionForm
            // 
            this.AcceptButton = this.okButton;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(314, 121);
            this.Controls.Add(this.editionLabel);
            this.Controls.Add(this.editionComboBox);
            this.Controls.Add(this.restartLabel);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.cancelButton);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "ChangeEditionForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Edition";
            this.Load += new System.EventHandler(this.ChangeEditionForm_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Label editionLabel;
        private System.Windows.Forms.ComboBox editionComboBox;
        private System.Windows.Forms.Label restartLabel;
        private System.Windows.Forms.Button okButton;
        private System.Windows.Forms.Button cancelButton;
    }
}
