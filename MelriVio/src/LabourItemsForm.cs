using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// All labour items of the site and their sub-items in one editor. Rows are added and removed
    /// in the grids themselves, so the ribbon offers only Save and Save and Close.
    /// </summary>
    public partial class LabourItemsForm : DataItemForm
    {
        public LabourItemsForm()
        {
            InitializeComponent();
            // Assigned after InitializeComponent, since the user control is only created there.
            this.DataItemControl = dataItemUserControl;
            this.Icon = MelriVio.Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void LabourItemsForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            ribbonBar.NewEntityButton.Visible = false;
        }

        #endregion EVENT HANDLING
    }
}
