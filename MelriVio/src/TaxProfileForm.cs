namespace MelriVio
{
    public class TaxProfileForm : DataItemForm
    {
        private TaxProfileUserControl dataItemUserControl;

        public TaxProfileForm()
        {
            HostControl(dataItemUserControl = new TaxProfileUserControl(), "Tax Profile", 520, 300);
            this.Icon = Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        protected override void UpdateRibbon()
        {
            // A profile can only be deleted once it has been saved.
            ribbonBar.DeleteEntityButton.Visible = dataItemUserControl.Id > 0;
        }
    }
}
