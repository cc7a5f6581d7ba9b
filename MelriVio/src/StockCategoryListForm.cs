/*
 * List window for stock categories. It gives its docked list control to the DataListForm base, and
 * on load binds Ctrl+N and Del to the ribbon's new and delete buttons before calling the control's
 * LoadCache.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class StockCategoryListForm : DataListForm
    {
        public StockCategoryListForm()
        {
            InitializeComponent();
            this.DataListControl = stockCategoryListUserControl1;
            this.Icon = MelriVio.Properties.Resources.TableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void StockCategoryListForm_Load(object sender, EventArgs e)
        {
            ribbonBar.AddShortcut(ribbonBar.NewEntityButton, "Ctrl+N");
            ribbonBar.AddShortcut(ribbonBar.DeleteEntityButton, "Del");
            this.stockCategoryListUserControl1.LoadCache();
        }

        #endregion EVENT HANDLING
    }
}
