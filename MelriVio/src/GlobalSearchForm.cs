using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// The window of the global search across customers, service items, orders, suppliers, other
    /// items and stock items.
    /// </summary>
    public partial class GlobalSearchForm : Form
    {
        public GlobalSearchForm()
        {
            InitializeComponent();
        }

        public void Search(string value)
        {
            globalSearchUserControl1.Search(value);
        }

        private void globalSearchUserControl1_CloseRequested(object sender, EventArgs e)
        {
            Close();
        }

        private void GlobalSearchForm_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
                Close();
        }
    }
}
