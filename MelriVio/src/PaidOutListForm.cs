/*
 * Lists the current site's paid outs, newest first, in a list control that edits items with a
 * PaidOutUserControl. The constructor wires up the control and its query. Load then sets the role
 * rights and the ribbon buttons before loading the cache.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class PaidOutListForm : DataListForm
    {
        public PaidOutListForm()
        {
            InitializeComponent();
            // Set after InitializeComponent, which creates the list control.
            this.DataListControl = dataItemListUserControl1;
            dataItemListUserControl1.ItemControl = new PaidOutUserControl();
            // The query is a lambda, so the context and the site id are read each time it runs,
            // not once here.
            dataItemListUserControl1.Query = () => dataItemListUserControl1.DataContext.PaidOuts.Where(p => p.SiteId == dataItemListUserControl1.CurrentSiteId).OrderByDescending(p => p.TransactionDate).ToList();
            this.Icon = MelriVio.Properties.Resources.TableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void PaidOutListForm_Load(object sender, EventArgs e)
        {
            ribbonBar.AddShortcut(ribbonBar.NewEntityButton, "Ctrl+N");
            // The role decides whether paid outs may be added or deleted here; editing is
            // decided by PaidOutUserControl itself.
            dataItemListUserControl1.CanCreate = Core.AuthenticatedUser.Role.PaidOutsCanCreate;
            dataItemListUserControl1.CanDelete = Core.AuthenticatedUser.Role.PaidOutsCanDelete;
            ribbonBar.NewEntityButton.Visible = dataItemListUserControl1.CanCreate;
            ribbonBar.DeleteEntityButton.Visible = dataItemListUserControl1.CanDelete;
            // Loaded last, after the rights and the button visibility have been set.
            this.dataItemListUserControl1.LoadCache();
        }

        #endregion EVENT HANDLING
    }
}
