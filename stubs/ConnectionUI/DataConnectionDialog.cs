// Stand-in for Microsoft.Data.ConnectionUI.DataConnectionDialog (Visual Studio's data connection dialog):
// a small form editing a SQL Server connection string (server, database, user name and password).
using System;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace Microsoft.Data.ConnectionUI
{
    public class DataConnectionDialog : Form
    {
        private readonly TextBox serverTextBox = new TextBox(), databaseTextBox = new TextBox(), userTextBox = new TextBox(),
            passwordTextBox = new TextBox { UseSystemPasswordChar = true };

        public DataConnectionDialog()
        {
            Text = "Connection Properties";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new System.Drawing.Size(340, 170);
            var labels = new[] { "Server name:", "Database name:", "User name:", "Password:" };
            var boxes = new[] { serverTextBox, databaseTextBox, userTextBox, passwordTextBox };
            for (int i = 0; i < boxes.Length; i++)
            {
                Controls.Add(new Label { Text = labels[i], Left = 10, Top = 13 + i * 30, Width = 100 });
                boxes[i].SetBounds(115, 10 + i * 30, 215, 20);
                Controls.Add(boxes[i]);
            }
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Left = 174, Top = 135 };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Left = 255, Top = 135 };
            Controls.Add(ok);
            Controls.Add(cancel);
            AcceptButton = ok;
            CancelButton = cancel;
        }

        /// <summary>
        /// This stub always reads and writes a SQL Server connection string built from the four
        /// boxes, using integrated security when the user name is blank, whereas the real dialog
        /// builds the string from whichever data source and provider are selected.
        /// </summary>
        public string ConnectionString
        {
            get
            {
                var b = new SqlConnectionStringBuilder { DataSource = serverTextBox.Text.Trim(), InitialCatalog = databaseTextBox.Text.Trim() };
                if (userTextBox.Text.Trim().Length == 0)
                    b.IntegratedSecurity = true;
                else
                {
                    b.UserID = userTextBox.Text.Trim();
                    b.Password = passwordTextBox.Text;
                }
                return b.ConnectionString;
            }
            set
            {
                var b = new SqlConnectionStringBuilder(value ?? "");
                serverTextBox.Text = b.DataSource;
                databaseTextBox.Text = b.InitialCatalog;
                userTextBox.Text = b.UserID;
                passwordTextBox.Text = b.Password;
            }
        }

        public static DialogResult Show(DataConnectionDialog dialog)
        {
            if (dialog == null) throw new ArgumentNullException("dialog");
            return dialog.ShowDialog();
        }
    }
}
