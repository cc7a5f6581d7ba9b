namespace MelriVio
{
    public class SalesCategoryForm : DataItemForm
    {
        private SalesCategoryUserControl dataItemUserControl;

        public SalesCategoryForm()
        {
            HostControl(dataItemUserControl = new SalesCategoryUserControl(), "Sales Category", 520, 300);
            this.Icon = Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        protected override void UpdateRibbon()
        {
            // A category can only be deleted once it has been saved.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0;
        }
    }
}
