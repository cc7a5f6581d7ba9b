/*
 * Shows the users in a plain item list rather than a typed entity list. The constructor gives the
 * list a UserUserControl and a query of all users sorted by user name. The load handler binds
 * Ctrl+N and then fills the list.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class UserListForm : DataListForm
    {
        public UserListForm()
        {
            InitializeComponent();
            // Set after InitializeComponent, which creates the list control.
            this.DataListControl = dataItemListUserControl1;
            dataItemListUserControl1.ItemControl = new UserUserControl();
            // Stored as a delegate rather than run here; unlike the site-bound lists it has no
            // site filter.
            dataItemListUserControl1.Query = () => dataItemListUserControl1.DataContext.Users.OrderBy(p => p.UserName).ToList();
            this.Icon = MelriVio.Properties.Resources.TableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void UserListForm_Load(object sender, EventArgs e)
        {
            // Only the new-item shortcut is bound; no Del shortcut is added.
            ribbonBar.AddShortcut(ribbonBar.NewEntityButton, "Ctrl+N");
            this.dataItemListUserControl1.LoadCache();
        }

        #endregion EVENT HANDLING
    }
}
