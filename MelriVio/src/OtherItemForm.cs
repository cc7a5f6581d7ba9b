/*
 * Hosts an OtherItemUserControl in a data item window titled Other Item, showing the edit and
 * delete buttons according to the signed-in user's role rights.
 */
namespace MelriVio
{
    public class OtherItemForm : DataItemForm
    {
        private OtherItemUserControl dataItemUserControl;

        public OtherItemForm()
        {
            HostControl(dataItemUserControl = new OtherItemUserControl(), "Other Item", 927, 480);
            this.Icon = Properties.Resources.EditTableHS.ToIcon(16, true);
        }

        /// <summary>
        /// Set before Add to link the new item to this supplier.
        /// </summary>
        public int SupplierId
        {
            // Reads as 0 when the control has no supplier set.
            get { return dataItemUserControl.SupplierId ?? 0; }
            set { dataItemUserControl.SupplierId = value; }
        }

        protected override void UpdateRibbon()
        {
            ShowRoleRights(Core.AuthenticatedUser.Role.OtherItemsCanEdit, Core.AuthenticatedUser.Role.OtherItemsCanDelete);
        }
    }
}
