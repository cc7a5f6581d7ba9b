/*
 * Shows sales categories in a list form with its Save buttons hidden, adds Ctrl+N and Del
 * shortcuts for new and delete when loaded, then fills the list through LoadCache.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class SalesCategoryListForm : DataListForm
    {
        public SalesCategoryListForm()
        {
            InitializeComponent();
            // Set after InitializeComponent, because the list control exists only once that call
            // has run.
            this.DataListControl = salesCategoryListUserControl1;
            this.Icon = MelriVio.Properties.Resources.TableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void SalesCategoryListForm_Load(object sender, EventArgs e)
        {
            ribbonBar.AddShortcut(ribbonBar.NewEntityButton, "Ctrl+N");
            ribbonBar.AddShortcut(ribbonBar.DeleteEntityButton, "Del");
            this.salesCategoryListUserControl1.LoadCache();
        }

        #endregion EVENT HANDLING
    }
}
