/*
 * Edits a stock category's FriendlyName and Inactive flag, and gives a new category the current
 * site's Id. Saving needs a non-blank FriendlyName and copies it into Name where needed. Deleting
 * is refused for system categories and for categories that stock items still use.
 */
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public class StockCategoryUserControl : EntityItemUserControl<StockCategory>
    {
        public StockCategoryUserControl()
        {
            Name = "StockCategoryUserControl";
            AddField("Name:", new TextBox(), "FriendlyName");
            AddField("Inactive", new CheckBox(), "Inactive");
        }

        public StockCategory StockCategory
        {
            get { return Item; }
        }

        public override string DisplayText
        {
            // An unsaved category (Id 0) keeps the base text; a saved one shows its FriendlyName.
            get { return StockCategory == null || StockCategory.Id == 0 ? base.DisplayText : StockCategory.FriendlyName; }
        }

        protected override void InitializeNew(StockCategory item)
        {
            item.SiteId = CurrentSite.Id;
        }

        /// <summary>
        /// The shown name is FriendlyName; Name, the key the program looks categories up by (as
        /// "General"), follows it on a new category.
        /// </summary>
        public override void ValidateItem()
        {
            if (StockCategory == null)
                return;

            if (string.IsNullOrWhiteSpace(StockCategory.FriendlyName))
                throw new ValidationException(Resources.NameCannotBeEmpty);

            // A new category "Tyres" gets Name "Tyres". A saved category with Name "General"
            // renamed to "Parts" keeps Name "General", so lookups by Name still find it.
            if (StockCategory.Id == 0 || string.IsNullOrWhiteSpace(StockCategory.Name))
                StockCategory.Name = StockCategory.FriendlyName;

            base.ValidateItem();
        }

        protected override void ValidateDelete()
        {
            if (StockCategory.Id == 0)
                return;

            // System categories are refused before the stock item query runs.
            if (StockCategory.IsSystem)
                throw new ValidationException(string.Format(Resources.SystemItemCannotBeDeleted, StockCategory.FriendlyName));

            if (DataContext.StockItems.Any(p => p.StockCategory == StockCategory))
                throw new ValidationException(string.Format("'{0}' is used by one or more stock items and cannot be deleted.", StockCategory.FriendlyName));

            base.ValidateDelete();
        }
    }
}
