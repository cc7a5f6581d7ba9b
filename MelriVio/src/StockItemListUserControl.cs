/*
 * Configures the generic entity list for stock items. It names Name as the letter property and
 * lists seven searched properties. The create and delete rights come from the signed-in user's
 * stock rights. Opening an item builds a StockItemForm, and CreateItemControl returns a
 * StockItemUserControl.
 */
using MelriVio.Data;

namespace MelriVio
{
    public partial class StockItemListUserControl : EntityListUserControl<StockItem>
    {
        public StockItemListUserControl()
        {
            InitializeComponent();
        }

        protected override string LetterProperty { get { return "Name"; } }

        protected override string[] SearchProperties
        {
            // These are property names held as strings, so renaming a StockItem property does not
            // update them.
            get { return new[] { "Name", "InternalCodeNumber", "SupplierCodeNumber", "Manufacturer", "Location", "ProductSize", "Notes" }; }
        }

        /// <summary>
        /// Read from the role each time the getter runs, not cached.
        /// </summary>
        protected override bool CanCreate { get { return Core.AuthenticatedUser.Role.StockCanCreate; } }
        protected override bool CanDelete { get { return Core.AuthenticatedUser.Role.StockCanDelete; } }

        protected override DataItemForm CreateForm()
        {
            return new StockItemForm();
        }

        protected override DataItemUserControl CreateItemControl()
        {
            return new StockItemUserControl();
        }
    }
}
