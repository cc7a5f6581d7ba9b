using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Changes the password of user Id through UserUserControl's change-password mode; OK only
    /// once the new password is saved.
    /// </summary>
    public partial class ChangePasswordForm : Form
    {
        public ChangePasswordForm()
        {
            InitializeComponent();
            userUserControl.ChangePassword = true;
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int Id
        {
            get { return userUserControl.Id; }
            set { userUserControl.Id = value; }
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            if (userUserControl.Save())
                DialogResult = DialogResult.OK;
        }
    }
}
