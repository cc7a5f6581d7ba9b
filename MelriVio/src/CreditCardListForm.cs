/*
 * Sets up the credit card list for the current site, sorted by name, with a card editor.
 */
using System;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class CreditCardListForm : DataListForm
    {
        public CreditCardListForm()
        {
            InitializeComponent();
            // Set after InitializeComponent, which creates the list control.
            this.DataListControl = dataItemListUserControl1;
            dataItemListUserControl1.ItemControl = new CreditCardUserControl();
            // The lambda reads CurrentSiteId each time the query runs, so a site change needs no
            // new Query.
            dataItemListUserControl1.Query = () => dataItemListUserControl1.DataContext.CreditCards.Where(p => p.SiteId == dataItemListUserControl1.CurrentSiteId).OrderBy(p => p.Name).ToList();
            this.Icon = MelriVio.Properties.Resources.TableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void CreditCardListForm_Load(object sender, EventArgs e)
        {
            ribbonBar.AddShortcut(ribbonBar.NewEntityButton, "Ctrl+N");
            // Query is assigned in the constructor, so it is ready when Load fills the cache.
            this.dataItemListUserControl1.LoadCache();
        }

        #endregion EVENT HANDLING
    }
}
