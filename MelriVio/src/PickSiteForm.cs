/*
 * Fills the list with every site sorted by name when the form loads, and preselects the saved site
 * when one is stored. OK, Enter or a double-click on a row all run okButton_Click, which saves the
 * chosen id to user settings and closes the dialog with OK. Cancel closes it with Cancel.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Chooses the site to work in; OK stores it as Settings.CurrentSiteId.
    /// </summary>
    public partial class PickSiteForm : Form
    {
        public PickSiteForm()
        {
            InitializeComponent();
        }

        private void PickSiteForm_Load(object sender, EventArgs e)
        {
            // ToList runs the query before the context is disposed, so the list holds already
            // loaded objects.
            using (var dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString))
            {
                siteListBox.DisplayMember = "Name";
                siteListBox.ValueMember = "Id";
                siteListBox.DataSource = dataContext.Sites.OrderBy(p => p.Name).ToList();
            }
            // Zero means no site has been saved yet, so nothing is preselected.
            if (Settings.Default.CurrentSiteId != 0)
                siteListBox.SelectedValue = Settings.Default.CurrentSiteId;
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // This is null when the list is empty or nothing is selected, and the dialog then
            // stays open.
            if (siteListBox.SelectedValue == null)
                return;
            Settings.Default.CurrentSiteId = (int)siteListBox.SelectedValue;
            // The setting is saved at once, so the next start preselects this site.
            Settings.Default.Save();
            DialogResult = DialogResult.OK;
        }
    }
}
