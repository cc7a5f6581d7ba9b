/*
 * Checks the typed credentials against the Users table and counts failed attempts, locking a user
 * at the limit. On success it remembers the user name in settings and closes with OK. A failed
 * attempt keeps the dialog open, with the password selected for retyping.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Asks for user name and password; a matching, unlocked, active user is authenticated
    /// (Thread.CurrentPrincipal) and the name is remembered for the next logon.
    /// </summary>
    public partial class LogonForm : Form
    {
        /// <summary>
        /// A success resets the counter to 0, so this limits failures since the last successful
        /// logon.
        /// </summary>
        const int MaxLoginAttempts = 5;

        public LogonForm()
        {
            InitializeComponent();
            userNameTextBox.Text = Settings.Default.LastUserName;
        }

        private void LogonForm_Shown(object sender, EventArgs e)
        {
            // When a remembered name is filled in, the password box gets focus instead.
            ActiveControl = string.IsNullOrEmpty(userNameTextBox.Text) ? (Control)userNameTextBox : passwordTextBox;
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            string message = null;
            using (var dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString))
            {
                var user = dataContext.Users.FirstOrDefault(p => p.UserName == userNameTextBox.Text);
                // Unknown and inactive users get the same message as a wrong password.
                if (user == null || user.Inactive)
                    message = "Invalid user name or password.";
                else if (user.Locked)
                    message = "This user is locked. Ask an administrator to unlock it.";
                else if (!user.Authenticate(passwordTextBox.Text))
                {
                    // Each failure counts; the account locks once the limit is reached.
                    user.LoginAttempt++;
                    // For example, a counter at 4 rises to 5, and 5 >= 5 locks the user.
                    user.Locked = user.LoginAttempt >= MaxLoginAttempts;
                    message = "Invalid user name or password.";
                }
                else
                    user.LoginAttempt = 0;
                // Saves the counter and lock changes before any message is shown.
                dataContext.SubmitChanges();
            }

            if (message != null)
            {
                MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                passwordTextBox.SelectAll();
                passwordTextBox.Focus();
                return;
            }

            // The name is remembered only after a successful logon.
            Settings.Default.LastUserName = userNameTextBox.Text;
            Settings.Default.Save();
            DialogResult = DialogResult.OK;
        }
    }
}
