using System;
using System.ServiceModel;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Obtains the licence from the licence server: sign in with an existing licence account, or
    /// sign up, then validate the e-mail address with the code sent to it. Ends with OK only once
    /// Core.Licence is set.
    /// </summary>
    public partial class LicenceForm : Form
    {
        public LicenceForm()
        {
            InitializeComponent();
        }

        private void signInButton_Click(object sender, EventArgs e)
        {
            if (call(() => Core.GetLicenceCustomer(emailTextBox.Text, passwordTextBox.Text)) && Core.Licence == null)
                MessageBox.Show("The licence server gave no licence for this account.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        private void signUpButton_Click(object sender, EventArgs e)
        {
            if (call(() => Core.CreateLicenceCustomer(emailTextBox.Text, passwordTextBox.Text)) && DialogResult != DialogResult.OK)
            {
                validationGroupBox.Enabled = true;
                MessageBox.Show(string.Format("A validation code has been sent to {0}. Enter it to complete the sign-up.", emailTextBox.Text), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
                codeTextBox.Focus();
            }
        }

        private void validateButton_Click(object sender, EventArgs e)
        {
            call(() =>
            {
                if (!Core.ValidateEmailAddress(emailTextBox.Text, codeTextBox.Text, passwordTextBox.Text))
                    throw new ValidationException("The validation code is not valid.");
            });
        }

        private void resendButton_Click(object sender, EventArgs e)
        {
            call(() => Core.ResendConfirmationEmail(emailTextBox.Text));
        }

        /// <summary>
        /// Runs one licence-server call; a refusal or an unreachable server is shown and gives
        /// false. The form closes with OK as soon as a licence is held.
        /// </summary>
        private bool call(Action action)
        {
            try
            {
                Cursor = Cursors.WaitCursor;
                action();
            }
            catch (Exception ex) when (ex is ValidationException || ex is CommunicationException || ex is TimeoutException || ex is ArgumentException || ex is InvalidOperationException)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return false;
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            Core.SignupEmailAddress = emailTextBox.Text;
            if (Core.Licence != null)
                DialogResult = DialogResult.OK;
            return true;
        }
    }
}
