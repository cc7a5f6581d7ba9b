namespace MelriVio
{
    partial class LicenceForm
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
            this.introLabel = new System.Windows.Forms.Label();
            this.emailLabel = new System.Windows.Forms.Label();
            this.emailTextBox = new System.Windows.Forms.TextBox();
            this.passwordLabel = new System.Windows.Forms.Label();
            this.passwordTextBox = new System.Windows.Forms.TextBox();
            this.signInButton = new System.Windows.Forms.Button();
            this.signUpButton = new System.Windows.Forms.Button();
            this.validationGroupBox = new System.Windows.Forms.GroupBox();
            this.codeLabel = new System.Windows.Forms.Label();
            this.codeTextBox = new System.Windows.Forms.TextBox();
            this.validateButton = new System.Windows.Forms.Button();
            this.resendButton = new System.Windows.Forms.Button();
            this.cancelButton = new System.Windows.Forms.Button();
            this.validationGroupBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // introLabel
            // 
            this.introLabel.Location = new System.Drawing.Point(12, 12);
            this.introLabel.Name = "introLabel";
            this.introLabel.Size = new System.Drawing.Size(376, 32);
            this.introLabel.TabIndex = 0;
            this.introLabel.Text = "A licence is needed to use this program. Sign in with your licence account, or sign up for a new one.";
            // 
            // emailLabel
            // 
            this.emailLabel.AutoSize = true;
            this.emailLabel.Location = new System.Drawing.Point(12, 55);
            this.emailLabel.Name = "emailLabel";
            this.emailLabel.TabIndex = 1;
            this.emailLabel.Text = "&E-mail address:";
            // 
            // emailTextBox
            // 
            this.emailTextBox.Location = new System.Drawing.Point(110, 52);
            this.emailTextBox.Name = "emailTextBox";
            this.emailTextBox.Size = new System.Drawing.Size(278, 22);
            this.emailTextBox.TabIndex = 2;
            // 
            // passwordLabel
            // 
            this.passwordLabel.AutoSize = true;
            this.passwordLabel.Location = new System.Drawing.Point(12, 85);
            this.passwordLabel.Name = "passwordLabel";
            this.passwordLabel.TabIndex = 3;
            this.passwordLabel.Text = "&Password:";
            // 
            // passwordTextBox
            // 
            this.passwordTextBox.Location = new System.Drawing.Point(110, 82);
            this.passwordTextBox.Name = "passwordTextBox";
            this.passwordTextBox.Size = new System.Drawing.Size(278, 22);
            this.passwordTextBox.TabIndex = 4;
            this.passwordTextBox.UseSystemPasswordChar = true;
            // 
            // signInButton
            // 
            this.signInButton.Location = new System.Drawing.Point(232, 112);
            this.signInButton.Name = "signInButton";
            this.signInButton.Size = new System.Drawing.Size(75, 25);
            this.signInButton.TabIndex = 5;
            this.signInButton.Text = "Sign &In";
            this.signInButton.Click += new System.EventHandler(this.signInButton_Click);
            // 
            // signUpButton
            // 
            this.signUpButton.Location = new System.Drawing.Point(313, 112);
            this.signUpButton.Name = "signUpButton";
            this.signUpButton.Size = new System.Drawing.Size(75, 25);
            this.signUpButton.TabIndex = 6;
            this.signUpButton.Text = "Sign &Up";
            this.signUpButton.Click += new System.EventHandler(this.signUpButton_Click);
            // 
            // validationGroupBox
            // 
            this.validationGroupBox.Controls.Add(this.codeLabel);
            this.validationGroupBox.Controls.Add(this.codeTextBox);
            this.validationGroupBox.Controls.Add(this.validateButton);
            this.validationGroupBox.Controls.Add(this.resendButton);
            this.validationGroupBox.Enabled = false;
            this.validationGroupBox.Location = new System.Drawing.Point(12, 148);
            this.validationGroupBox.Name = "validationGroupBox";
            this.validationGroupBox.Size = new System.Drawing.Size(376, 86);
            this.validationGroupBox.TabIndex = 7;
            this.validationGroupBox.TabStop = false;
            this.validationGroupBox.Text = "E-mail validation";
            // 
            // codeLabel
            // 
            this.codeLabel.AutoSize = true;
            this.codeLabel.Location = new System.Drawing.Point(10, 25);
            this.codeLabel.Name = "codeLabel";
            this.codeLabel.TabIndex = 0;
            this.codeLabel.Text = "Validation &code:";
            // 
            // codeTextBox
            // 
            this.codeTextBox.Location = new System.Drawing.Point(110, 22);
            this.codeTextBox.Name = "codeTextBox";
            this.codeTextBox.Size = new System.Drawing.Size(256, 22);
            this.codeTextBox.TabIndex = 1;
            // 
            // validateButton
            // 
            this.validateButton.Location = new System.Drawing.Point(196, 52);
            this.validateButton.Name = "validateButton";
            this.validateButton.Size = new System.Drawing.Size(75, 25);
            this.validateButton.TabIndex = 2;
            this.validateButton.Text = "&Validate";
            this.validateButton.Click += new System.EventHandler(this.validateButton_Click);
            // 
            // resendButton
            // 
            this.resendButton.Location = new System.Drawing.Point(277, 52);
            this.resendButton.Name = "resendButton";
            this.resendButton.Size = new System.Drawing.Size(89, 25);
            this.resendButton.TabIndex = 3;
            this.resendButton.Text = "&Resend Code";
            this.resendButton.Click += new System.EventHandler(this.resendButton_Click);
            // 
            // cancelButton
            // 
            this.cancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.cancelButton.Location = new System.Drawing.Point(313, 244);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new System.Drawing.Size(75, 25);
            this.cancelButton.TabIndex = 8;
            this.cancelButton.Text = "Cancel";
            // 
            // LicenceForm
            // 
            this.AcceptButton = this.signInButton;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.cancelButton;
            this.ClientSize = new System.Drawing.Size(400, 281);
            this.Controls.Add(this.introLabel);
            this.Controls.Add(this.emailLabel);
            this.Controls.Add(this.emailTextBox);
            this.Controls.Add(this.passwordLabel);
            this.Controls.Add(this.passwordTextBox);
            this.Controls.Add(this.signInButton);
            this.Controls.Add(this.signUpButton);
            this.Controls.Add(this.validationGroupBox);
            this.Controls.Add(this.cancelButton);
            this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "LicenceForm";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Licence";
            this.validationGroupBox.ResumeLayout(false);
            this.validationGroupBox.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private System.Windows.Forms.Label introLabel;
        private System.Windows.Forms.Label emailLabel;
        private System.Windows.Forms.TextBox emailTextBox;
        private System.Windows.Forms.Label passwordLabel;
        private System.Windows.Forms.TextBox passwordTextBox;
        private System.Windows.Forms.Button signInButton;
        private System.Windows.Forms.Button signUpButton;
        private System.Windows.Forms.GroupBox validationGroupBox;
        private System.Windows.Forms.Label codeLabel;
        private System.Windows.Forms.TextBox codeTextBox;
        private System.Windows.Forms.Button validateButton;
        private System.Windows.Forms.Button resendButton;
        private System.Windows.Forms.Button cancelButton;
    }
}
