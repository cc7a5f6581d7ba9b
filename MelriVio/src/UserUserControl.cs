/*
 * A Windows Forms editor for one user record held in userBindingSource, with roles taken from
 * roleBindingSource and filtered to the current site. Setting Id loads an existing user from
 * DataContext, and Add creates a new unlocked user and queues it for insert. Each change of the
 * bound item runs userBindingSource_CurrentItemChanged. That handler shows the password fields
 * only for an unsaved user and disables the locked, inactive and role editors for system users.
 * ValidateItem checks the typed password, then stores it through SetPassword or, in ChangePassword
 * mode, through User.ChangePassword.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public class UserUserControl : DataItemUserControl
    {
        private bool changePassword;

        private IContainer components;
        private BindingSource userBindingSource;
        private CheckBox inactiveCheckBox;
        private DottedLine passwordDottedLine;
        private Panel panel6;
        private TextBox textBox14;
        private TextBox textBox15;
        private TextBox nameTextBox;
        private Panel passwordPanel;
        private TextBox passwordTextBox;
        private Label label1;
        private TextBox confirmPasswordTextBox;
        private Label label2;
        private DottedLine dottedLine2;
        private Panel panel1;
        private CheckBox mustChangePasswordCheckBox;
        private CheckBox lockedCheckBox;
        private ComboBox roleIdComboBox;
        private BindingSource roleBindingSource;

        public bool ChangePassword
        {
            get { return changePassword; }
            // The setter hides the identity panel, the role panel and both separators but leaves
            // passwordPanel as it is, so in this mode only the password fields stay on screen.
            set
            {
                changePassword = value;
                panel1.Visible = !changePassword;
                panel6.Visible = !changePassword;
                dottedLine2.Visible = !changePassword;
                passwordDottedLine.Visible = !changePassword;
            }
        }
        public UserUserControl()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Until Id or Add assigns an instance, the data source is typeof(User), which is not a
        /// User, so this property returns null.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public User User { get { return userBindingSource.DataSource as User; } }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override IEntity Entity
        {
            get { return User; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            // An unsaved user also reports 0, so 0 means either no user or a new one.
            get { return User == null ? 0 : User.Id; }

            set
            {
                // Assigning the Id already shown reloads neither the user nor the role list.
                if (value != Id)
                {
                    // FirstOrDefault gives null when no user has this Id, which leaves User null
                    // and Id reading 0.
                    userBindingSource.DataSource = DataContext.Users.Where(p => p.Id == value).FirstOrDefault();
                    // Filter the roles based on current site
                    roleBindingSource.DataSource=DataContext.Roles.Where(p=>p.SiteId==CurrentSiteId).OrderBy(p=>p.FriendlyName);
                }
            }
        }

        public override string DisplayText
        {
            get
            {
                var user = userBindingSource.DataSource as User;
                return user == null ? base.DisplayText : user.UserName;
            }
        }

        public override void Add()
        {
            // The roles are loaded before the new user is bound, so the combo box already has its
            // items when its Role binding reads the user.
            roleBindingSource.DataSource=DataContext.Roles.Where(p=>p.SiteId==CurrentSiteId).OrderBy(p=>p.FriendlyName);
            var user = new User();
            user.Locked = false;
            user.LoginAttempt = 0;
            userBindingSource.DataSource = user;
            // The user is only queued with the data context here; it is stored when the context
            // later submits its changes.
            DataContext.Users.InsertOnSubmit(user);
        }

        private void userBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            OnDataChanged();

            // In ChangePassword mode the password panel is never hidden, so ValidateItem still
            // checks the password for a saved user.
            if (ChangePassword)
            {
                panel1.Visible = false;
                panel6.Visible = false;
                dottedLine2.Visible = false;
                passwordDottedLine.Visible = false;
                return;
            }

            if (User == null)
                return;

            // A saved user, for example Id 5, gets a read-only name and no password fields, so
            // ValidateItem skips the password checks for it.
            nameTextBox.ReadOnly = User.Id > 0;
            passwordDottedLine.Visible = User.Id == 0;
            passwordPanel.Visible = User.Id == 0;
            lockedCheckBox.Enabled = !User.IsSystem;
            inactiveCheckBox.Enabled = !User.IsSystem;
            roleIdComboBox.Enabled = !User.IsSystem;
        }

        public override void ValidateItem()
        {
            if (User == null)
                return;

            if (string.IsNullOrWhiteSpace(User.UserName))
            {
                throw new ValidationException("Username cannot be empty.");
            }

            // The checks run in order and the first failure ends validation. For example, "abc"
            // fails the length check, and "abcdefgh" passes the length check but fails complexity
            // because it has no digit or upper-case letter.
            if (passwordPanel.Visible)
            {
                if (string.IsNullOrWhiteSpace(passwordTextBox.Text))
                {
                    throw new ValidationException("Password cannot be empty.");
                }

                if (passwordTextBox.Text.Length < 8)
                {
                    throw new ValidationException("Password should be 8 characters or more");
                }

                if (!IsValidPassword(passwordTextBox.Text,
                                     PasswordRules.Digit | PasswordRules.UpperCase | PasswordRules.LowerCase))
                {
                    throw new ValidationException("Password failed complexity rules");
                }
                

                if (passwordTextBox.Text != confirmPasswordTextBox.Text)
                {
                    throw new ValidationException("Passwords do not match.");
                }

                if (ChangePassword)
                {
                    // A false result from User.ChangePassword is reported to the user as a reused
                    // password.
                    if (!User.ChangePassword(passwordTextBox.Text))
                        throw new ValidationException("Password has already been used.");
                }
                else
                {
                    User.SetPassword(passwordTextBox.Text);
                }
            }

            base.ValidateItem();
        }

        private void UserUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode)
            {
                // Do not load real data in design mode as it will permanently alter the control and prevent
                // the designer being used
                return;
            }

            LoadCustomFieldNames("Users");

            if (ChangePassword)
            {
                ActiveControl = passwordTextBox;
            }
            else
            {
                ActiveControl = nameTextBox;
            }
        }

        protected override void OnAfterSaveChanges()
        {
            // The user raises no change event for its new Id, so what depends on the Id is set again.
            userBindingSource_CurrentItemChanged(this, EventArgs.Empty);
            base.OnAfterSaveChanges();
        }

        /// <summary>
        /// An unsaved user (Id 0) skips both the system check and the base delete validation.
        /// </summary>
        protected override void ValidateDelete()
        {
            // System items may not be deleted
            if (User.Id != 0)
            {
                if (User.IsSystem)
                    throw new ValidationException(string.Format(Resources.SystemItemCannotBeDeleted,User.UserName));
                
                base.ValidateDelete();
            }

            
        }

        protected override void DeleteEntity()
        {
            DataContext.Users.DeleteOnSubmit(User);
            base.DeleteEntity();
        }

        /// <summary>
        /// Each selected rule is checked in turn, and the results are combined with &amp;=, so one
        /// false keeps the result false even though the later checks still run. For example,
        /// "Passw0rd" with Digit, UpperCase and LowerCase has 'a', 'P' and '0', so it returns true.
        /// </summary>
        public bool IsValidPassword(string password, PasswordRules rules, params string[] ruleOutList)
        {
            const string LOWER_CASE = "abcdefghijklmnopqrstuvwxyz";
            const string UPPER_CASE = "ABCDEFGHIJKLMNOPQRSTUVWXYZ";
            const string DIGITS = "0123456789";
            // Trimming letters and digits from both ends leaves a
            // non-empty string only when some other character sits at the start or end.
            const string LETTERS_AND_DIGITS = LOWER_CASE + UPPER_CASE + DIGITS;


            bool satisfy = true;

            // First check all the basic rules and fail on the first un-satisfied criteria.
            if (Convert.ToBoolean(rules & PasswordRules.LowerCase)) // Contains at least one lower case letter?
            {
                satisfy &= (password.IndexOfAny(LOWER_CASE.ToCharArray()) >= 0);
            }
            if (Convert.ToBoolean(rules & PasswordRules.UpperCase)) // Contains at least one upper case letter?
            {
                satisfy &= (password.IndexOfAny(UPPER_CASE.ToCharArray()) >= 0);
            }
            if (Convert.ToBoolean(rules & PasswordRules.Digit)) // Contains at least one numeric digit?
            {
                satisfy &= (password.IndexOfAny(DIGITS.ToCharArray()) >= 0);
            }
            if (Convert.ToBoolean(rules & PasswordRules.SpecialChar)) // Contains at least one special character?
            {
                // Trimming stops at the first character outside the set at each end, so any such
                // character anywhere leaves text. For example, "a!b" trims to "!", which has
                // length 1.
                satisfy &= (password.Trim(LETTERS_AND_DIGITS.ToCharArray()).Length > 0);
            }

            // Now check the password string that must not be in the password
            if (ruleOutList != null)
            {
                for (int j = 0; j < ruleOutList.Length; j++)
                {
                    // Only an exact, case-sensitive match with a listed string fails the password.
                    satisfy &= (password != ruleOutList[j]);
                }
            }

            return satisfy;
        }
        /// <summary>
        /// Setting ActiveControl moves focus, which lets a control's validation run first. The role
        /// combo box binds with OnValidation, so its pending selection is written to the user
        /// before the save goes on.
        /// </summary>
        protected override void OnBeforeSaveChanges(System.ComponentModel.CancelEventArgs e)
        {

            if (ChangePassword)
            {
                ActiveControl = passwordTextBox;
            }
            else
            {
                ActiveControl = nameTextBox;
            }

            base.OnBeforeSaveChanges(e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Each editor binds to userBindingSource by property name. The email binding shows null as
        /// an empty string and writes an empty string back as null. The role combo box lists
        /// roleBindingSource and binds its SelectedItem to the user's Role.
        /// </summary>
        private void InitializeComponent()
        {
            components = new Container();
            userBindingSource = new BindingSource(components);
            inactiveCheckBox = new CheckBox();
            passwordDottedLine = new DottedLine();
            panel6 = new Panel();
            textBox14 = new TextBox();
            textBox15 = new TextBox();
            nameTextBox = new TextBox();
            passwordPanel = new Panel();
            confirmPasswordTextBox = new TextBox();
            label2 = new Label();
            passwordTextBox = new TextBox();
            label1 = new Label();
            dottedLine2 = new DottedLine();
            panel1 = new Panel();
            roleIdComboBox = new ComboBox();
            roleBindingSource = new BindingSource(components);
            mustChangePasswordCheckBox = new CheckBox();
            lockedCheckBox = new CheckBox();
            var inactiveLabel = new Label();
            var label14 = new Label();
            var label15 = new Label();
            var label17 = new Label();
            var roleIdLabel = new Label();
            ((ISupportInitialize)userBindingSource).BeginInit();
            panel6.SuspendLayout();
            passwordPanel.SuspendLayout();
            panel1.SuspendLayout();
            ((ISupportInitialize)roleBindingSource).BeginInit();
            SuspendLayout();

            // inactiveLabel
            inactiveLabel.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            inactiveLabel.AutoSize = true;
            inactiveLabel.Location = new Point(931, 32);
            inactiveLabel.Name = "inactiveLabel";
            inactiveLabel.Size = new Size(49, 13);
            inactiveLabel.TabIndex = 5;
            inactiveLabel.Text = "Inactive:";

            // label14
            label14.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            label14.AutoSize = true;
            label14.Location = new Point(931, 6);
            label14.Name = "label14";
            label14.Size = new Size(20, 13);
            label14.TabIndex = 3;
            label14.Text = "Id:";

            // label15
            label15.AutoSize = true;
            label15.Location = new Point(3, 32);
            label15.Name = "label15";
            label15.Size = new Size(37, 13);
            label15.TabIndex = 1;
            label15.Text = "Email:";

            // label17
            label17.AutoSize = true;
            label17.Location = new Point(3, 6);
            label17.Name = "label17";
            label17.Size = new Size(65, 13);
            label17.TabIndex = 0;
            label17.Text = "User Name:";

            // roleIdLabel
            roleIdLabel.AutoSize = true;
            roleIdLabel.Location = new Point(3, 6);
            roleIdLabel.Name = "roleIdLabel";
            roleIdLabel.Size = new Size(33, 13);
            roleIdLabel.TabIndex = 0;
            roleIdLabel.Text = "Role:";

            // userBindingSource
            userBindingSource.DataSource = typeof(User);
            userBindingSource.CurrentItemChanged += userBindingSource_CurrentItemChanged;

            // inactiveCheckBox
            inactiveCheckBox.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            inactiveCheckBox.AutoSize = true;
            inactiveCheckBox.DataBindings.Add(new Binding("Checked", userBindingSource, "Inactive", true, DataSourceUpdateMode.OnPropertyChanged));
            inactiveCheckBox.Location = new Point(985, 32);
            inactiveCheckBox.Name = "inactiveCheckBox";
            inactiveCheckBox.Size = new Size(15, 14);
            inactiveCheckBox.TabIndex = 6;
            inactiveCheckBox.UseVisualStyleBackColor = true;

            // passwordDottedLine
            passwordDottedLine.Dock = DockStyle.Top;
            passwordDottedLine.Location = new Point(10, 71);
            passwordDottedLine.Name = "passwordDottedLine";
            passwordDottedLine.Orientation = Orientation.Horizontal;
            passwordDottedLine.Size = new Size(1060, 7);
            passwordDottedLine.TabIndex = 1;
            passwordDottedLine.Text = "dottedLine1";

            // panel6
            panel6.Controls.Add(label14);
            panel6.Controls.Add(textBox14);
            panel6.Controls.Add(label15);
            panel6.Controls.Add(textBox15);
            panel6.Controls.Add(inactiveLabel);
            panel6.Controls.Add(label17);
            panel6.Controls.Add(inactiveCheckBox);
            panel6.Controls.Add(nameTextBox);
            panel6.Dock = DockStyle.Top;
            panel6.Location = new Point(10, 10);
            panel6.Name = "panel6";
            panel6.Size = new Size(1060, 61);
            panel6.TabIndex = 0;

            // textBox14
            textBox14.Anchor = AnchorStyles.Top | AnchorStyles.Right;
            textBox14.DataBindings.Add(new Binding("Text", userBindingSource, "Id", true));
            textBox14.Location = new Point(985, 3);
            textBox14.Name = "textBox14";
            textBox14.ReadOnly = true;
            textBox14.Size = new Size(69, 22);
            textBox14.TabIndex = 4;
            textBox14.TabStop = false;
            textBox14.TextAlign = HorizontalAlignment.Center;

            // textBox15
            textBox15.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            // Mono writes the "" shown for a null address back as soon as it binds: "" is read as null.
            textBox15.DataBindings.Add(new Binding("Text", userBindingSource, "EmailAddress", true, DataSourceUpdateMode.OnPropertyChanged, string.Empty) { DataSourceNullValue = null });
            textBox15.Location = new Point(112, 29);
            textBox15.Name = "textBox15";
            textBox15.Size = new Size(813, 22);
            textBox15.TabIndex = 2;

            // nameTextBox
            nameTextBox.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            nameTextBox.DataBindings.Add(new Binding("Text", userBindingSource, "UserName", true, DataSourceUpdateMode.OnPropertyChanged));
            nameTextBox.Location = new Point(112, 3);
            nameTextBox.Name = "nameTextBox";
            nameTextBox.Size = new Size(813, 22);
            nameTextBox.TabIndex = 1;

            // passwordPanel
            passwordPanel.Controls.Add(confirmPasswordTextBox);
            passwordPanel.Controls.Add(label2);
            passwordPanel.Controls.Add(passwordTextBox);
            passwordPanel.Controls.Add(label1);
            passwordPanel.Dock = DockStyle.Top;
            passwordPanel.Location = new Point(10, 78);
            passwordPanel.Name = "passwordPanel";
            passwordPanel.Size = new Size(1060, 62);
            passwordPanel.TabIndex = 2;

            // confirmPasswordTextBox
            confirmPasswordTextBox.Location = new Point(112, 31);
            confirmPasswordTextBox.Name = "confirmPasswordTextBox";
            confirmPasswordTextBox.Size = new Size(168, 22);
            confirmPasswordTextBox.TabIndex = 3;
            confirmPasswordTextBox.UseSystemPasswordChar = true;

            // label2
            label2.AutoSize = true;
            label2.Location = new Point(3, 34);
            label2.Name = "label2";
            label2.Size = new Size(103, 13);
            label2.TabIndex = 2;
            label2.Text = "Confirm Password:";

            // passwordTextBox
            passwordTextBox.Location = new Point(112, 6);
            passwordTextBox.Name = "passwordTextBox";
            passwordTextBox.Size = new Size(168, 22);
            passwordTextBox.TabIndex = 1;
            passwordTextBox.UseSystemPasswordChar = true;

            // label1
            label1.AutoSize = true;
            label1.Location = new Point(3, 6);
            label1.Name = "label1";
            label1.Size = new Size(59, 13);
            label1.TabIndex = 0;
            label1.Text = "Password:";

            // dottedLine2
            dottedLine2.Dock = DockStyle.Top;
            dottedLine2.Location = new Point(10, 140);
            dottedLine2.Name = "dottedLine2";
            dottedLine2.Orientation = Orientation.Horizontal;
            dottedLine2.Size = new Size(1060, 7);
            dottedLine2.TabIndex = 3;
            dottedLine2.Text = "dottedLine2";

            // panel1
            panel1.Controls.Add(roleIdLabel);
            panel1.Controls.Add(roleIdComboBox);
            panel1.Controls.Add(mustChangePasswordCheckBox);
            panel1.Controls.Add(lockedCheckBox);
            panel1.Dock = DockStyle.Top;
            panel1.Location = new Point(10, 147);
            panel1.Name = "panel1";
            panel1.Size = new Size(1060, 93);
            panel1.TabIndex = 4;

            // roleIdComboBox
            roleIdComboBox.DataBindings.Add(new Binding("SelectedItem", userBindingSource, "Role", true, DataSourceUpdateMode.OnValidation));
            roleIdComboBox.DataSource = roleBindingSource;
            roleIdComboBox.DisplayMember = "FriendlyName";
            roleIdComboBox.DropDownStyle = ComboBoxStyle.DropDownList;
            roleIdComboBox.FormattingEnabled = true;
            roleIdComboBox.Location = new Point(112, 3);
            roleIdComboBox.Name = "roleIdComboBox";
            roleIdComboBox.Size = new Size(247, 21);
            roleIdComboBox.TabIndex = 1;
            roleIdComboBox.ValueMember = "Id";

            // roleBindingSource
            roleBindingSource.DataSource = typeof(Role);

            // mustChangePasswordCheckBox
            mustChangePasswordCheckBox.DataBindings.Add(new Binding("Checked", userBindingSource, "MustChangePassword", true, DataSourceUpdateMode.OnPropertyChanged));
            mustChangePasswordCheckBox.Location = new Point(112, 60);
            mustChangePasswordCheckBox.Name = "mustChangePasswordCheckBox";
            mustChangePasswordCheckBox.Size = new Size(279, 24);
            mustChangePasswordCheckBox.TabIndex = 3;
            mustChangePasswordCheckBox.Text = "Must change password at next log in";
            mustChangePasswordCheckBox.UseVisualStyleBackColor = true;

            // lockedCheckBox
            lockedCheckBox.DataBindings.Add(new Binding("Checked", userBindingSource, "Locked", true, DataSourceUpdateMode.OnPropertyChanged));
            lockedCheckBox.Location = new Point(112, 30);
            lockedCheckBox.Name = "lockedCheckBox";
            lockedCheckBox.Size = new Size(104, 24);
            lockedCheckBox.TabIndex = 2;
            lockedCheckBox.Text = "Locked";
            lockedCheckBox.UseVisualStyleBackColor = true;

            // UserUserControl
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            Controls.Add(panel1);
            Controls.Add(dottedLine2);
            Controls.Add(passwordPanel);
            Controls.Add(passwordDottedLine);
            Controls.Add(panel6);
            Name = "UserUserControl";
            Padding = new Padding(10);
            Size = new Size(1080, 699);
            Load += UserUserControl_Load;
            ((ISupportInitialize)userBindingSource).EndInit();
            panel6.ResumeLayout(false);
            panel6.PerformLayout();
            passwordPanel.ResumeLayout(false);
            passwordPanel.PerformLayout();
            panel1.ResumeLayout(false);
            panel1.PerformLayout();
            ((ISupportInitialize)roleBindingSource).EndInit();
            ResumeLayout(false);
        }
    }
}
