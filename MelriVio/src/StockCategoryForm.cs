/*
 * Edit window for one stock category. It hands its docked user control to the DataItemForm base
 * and shows the ribbon's delete button only while that control's Id is above zero: with Id 0 the
 * button is hidden, and with Id 5 it is shown.
 */
using System;
using System.Windows.Forms;

namespace MelriVio
{
    public partial class StockCategoryForm : DataItemForm
    {
        public StockCategoryForm()
        {
            InitializeComponent();
            this.DataItemControl = dataItemUserControl;
            this.Icon = MelriVio.Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        #region EVENT HANDLING

        void dataItemUserControl_CloseRequested(object sender, EventArgs e)
        {
            this.Close();
        }

        private void StockCategoryForm_Load(object sender, EventArgs e)
        {
            // In the designer, the handlers are not attached and the ribbon is left untouched.
            if (DesignMode)
                return;

            ribbonBar.DeleteEntityButton.Visible = this.dataItemUserControl.Id > 0;
            this.dataItemUserControl.CloseRequested += dataItemUserControl_CloseRequested;
            this.dataItemUserControl.DataChanged += dataItemUserControl_DataChanged;
        }

        /// <summary>
        /// Runs on each DataChanged so the button follows the Id as it changes, for example from 0
        /// to a positive value.
        /// </summary>
        private void dataItemUserControl_DataChanged(object sender, EventArgs e)
        {
            ribbonBar.DeleteEntityButton.Visible = this.dataItemUserControl.Id > 0;
        }       

        #endregion EVENT HANDLING
    }
}
