/*
 * Fills in the generic entity list for other items: the property used for letter filtering, the
 * properties searched, the create and delete rights from the signed-in user's role, and the form
 * and inline control types used for an item.
 */
using MelriVio.Data;

namespace MelriVio
{
    public partial class OtherItemListUserControl : EntityListUserControl<OtherItem>
    {
        public OtherItemListUserControl()
        {
            InitializeComponent();
        }

        protected override string LetterProperty { get { return "Name"; } }

        protected override string[] SearchProperties
        {
            get { return new[] { "Name", "Notes" }; }
        }

        protected override bool CanCreate { get { return Core.AuthenticatedUser.Role.OtherItemsCanCreate; } }
        protected override bool CanDelete { get { return Core.AuthenticatedUser.Role.OtherItemsCanDelete; } }

        protected override DataItemForm CreateForm()
        {
            return new OtherItemForm();
        }

        protected override DataItemUserControl CreateItemControl()
        {
            return new OtherItemUserControl();
        }
    }
}
