/*
 * Shows the current site's roles in a list control, sorted by friendly name, with an editor for
 * the selected role and a context menu that duplicates it. The constructor wires the query, the
 * editor and the menu into the list control. The list is filled only when the form loads, right
 * after Ctrl+N is bound to the ribbon's new-entity button.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class RoleListForm : DataListForm
    {
        private RoleUserControl roleUserControl = new RoleUserControl();

        public RoleListForm()
        {
            InitializeComponent();
            // Set after InitializeComponent, which creates the list control.
            this.DataListControl = dataItemListUserControl1;
            dataItemListUserControl1.ItemControl = roleUserControl;
            dataItemListUserControl1.ListContextMenuStrip = contextMenuStrip1;
            // The query is a lambda, so it runs each time the list control calls it and reads
            // CurrentSiteId at that moment, not when the form was built.
            dataItemListUserControl1.Query = () => dataItemListUserControl1.DataContext.Roles.Where(p => p.SiteId == dataItemListUserControl1.CurrentSiteId).OrderBy(p => p.FriendlyName).ToList();
            this.Icon = MelriVio.Properties.Resources.TableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void RoleListForm_Load(object sender, EventArgs e)
        {
            ribbonBar.AddShortcut(ribbonBar.NewEntityButton, "Ctrl+N");
            this.dataItemListUserControl1.LoadCache();
        }

        /// <summary>
        /// Starts a new role with the permissions of the one shown, named "&lt;name&gt; - Copy".
        /// </summary>
        private void duplicateToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // An id of zero or below means no saved role is shown, so the click does nothing.
            int id = roleUserControl.Id;
            if (id > 0)
                dataItemListUserControl1.Add(() => roleUserControl.Duplicate(id));
        }

        #endregion EVENT HANDLING
    }
}
