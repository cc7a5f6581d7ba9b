/*
 * Hosts a TechnicianUserControl in the shared item form with the technician icon. It sets the
 * ribbon actions from the signed-in user's technician edit and delete rights.
 */
namespace MelriVio
{
    public class TechnicianForm : DataItemForm
    {
        private TechnicianUserControl dataItemUserControl;

        public TechnicianForm()
        {
            HostControl(dataItemUserControl = new TechnicianUserControl(), "Technician", 927, 560);
            this.Icon = Properties.Resources.Technician_16x16.ToIcon(16, true);
        }

        protected override void UpdateRibbon()
        {
            ShowRoleRights(Core.AuthenticatedUser.Role.TechniciansCanEdit, Core.AuthenticatedUser.Role.TechniciansCanDelete);
        }
    }
}
