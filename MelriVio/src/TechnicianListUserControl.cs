/*
 * Configures the generic list for technicians. It names Name as the letter property and lists
 * seven searched properties. Create and delete follow the user's technician rights. Opening an
 * item builds a TechnicianForm, and CreateItemControl returns a TechnicianUserControl.
 */
using MelriVio.Data;

namespace MelriVio
{
    public partial class TechnicianListUserControl : EntityListUserControl<Technician>
    {
        public TechnicianListUserControl()
        {
            InitializeComponent();
        }

        protected override string LetterProperty { get { return "Name"; } }

        protected override string[] SearchProperties
        {
            // The searched fields include the address and all three phones, though only City,
            // Phone1 and Email have columns.
            get { return new[] { "Name", "Address", "City", "Email", "Phone1", "Phone2", "Phone3" }; }
        }

        protected override bool CanCreate { get { return Core.AuthenticatedUser.Role.TechniciansCanCreate; } }
        protected override bool CanDelete { get { return Core.AuthenticatedUser.Role.TechniciansCanDelete; } }

        protected override DataItemForm CreateForm()
        {
            return new TechnicianForm();
        }

        protected override DataItemUserControl CreateItemControl()
        {
            return new TechnicianUserControl();
        }
    }
}
