using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// The site options: the General page, and the document numbering of the site's company.
    /// Both pages edit entities of the General control's DataContext, so Save stores both.
    /// </summary>
    public partial class OptionsForm : DataItemForm
    {
        public OptionsForm()
        {
            InitializeComponent();
            // Assigned after InitializeComponent, since the user control is only created there.
            this.DataItemControl = dataItemUserControl;
            this.Icon = MelriVio.Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        private void OptionsForm_Load(object sender, EventArgs e)
        {
            if (DesignMode)
                return;

            ribbonBar.NewEntityButton.Visible = false;
            numberingPropertyGrid.SelectedObject = new CompanyControlWrapper(dataItemUserControl.CurrentSite.Company.CompanyControl);
            // The options are one record with no number of its own, so the title stays the name.
            Text = DataItemName;
            dataItemUserControl.DataChanged += (s, a) => Text = DataItemName;
        }

        #endregion EVENT HANDLING
    }
}
