/*
 * Edits one sales category through fields bound by property name, and checks it before save and
 * before delete. The two tax check boxes are kept as fields so that OnLoad can relabel them with
 * the site's tax names. ValidateItem requires a non-blank name. ValidateDelete refuses system
 * categories and categories that any stock, other or labour item still points to, then hands over
 * to the base checks.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public class SalesCategoryUserControl : EntityItemUserControl<SalesCategory>
    {
        private CheckBox tax1CheckBox;
        private CheckBox tax2CheckBox;

        public SalesCategoryUserControl()
        {
            Name = "SalesCategoryUserControl";
            // The third argument names the SalesCategory property each field binds to, for example
            // Tax1. The "N2" format on Markup and Margin shows two decimal places.
            AddField("Name:", new TextBox(), "Name");
            tax1CheckBox = AddField("Tax 1", new CheckBox(), "Tax1");
            tax2CheckBox = AddField("Tax 2", new CheckBox(), "Tax2");
            AddField("Markup %:", new TextBox(), "Markup", "N2");
            AddField("Margin %:", new TextBox(), "Margin", "N2");
            AddField("Exclude from shop supplies", new CheckBox(), "ExcludeFromShopCalc");
            AddField("Inactive", new CheckBox(), "Inactive");
        }

        public SalesCategory SalesCategory
        {
            get { return Item; }
        }

        public override string DisplayText
        {
            // A missing or unsaved category (Id 0) falls back to the base text. Once saved, the
            // category's own name is shown.
            get { return SalesCategory == null || SalesCategory.Id == 0 ? base.DisplayText : SalesCategory.Name; }
        }

        /// <summary>
        /// A new category is taxed with both taxes and counts towards shop supplies.
        /// </summary>
        protected override void InitializeNew(SalesCategory item)
        {
            // SiteId ties the new category to the current site, matching how other lists filter by
            // SiteId.
            item.SiteId = CurrentSite.Id;
            item.Tax1 = true;
            item.Tax2 = true;
        }

        public override void ValidateItem()
        {
            // With no item loaded, validation returns without error and the base checks are
            // skipped too.
            if (SalesCategory == null)
                return;

            if (string.IsNullOrWhiteSpace(SalesCategory.Name))
                throw new ValidationException(Resources.NameCannotBeEmpty);

            base.ValidateItem();
        }

        /// <summary>
        /// System categories and categories still used by items cannot be deleted.
        /// </summary>
        protected override void ValidateDelete()
        {
            // An unsaved category returns here, skipping every check including
            // base.ValidateDelete.
            if (SalesCategory.Id == 0)
                return;

            if (SalesCategory.IsSystem)
                throw new ValidationException(string.Format(Resources.SystemItemCannotBeDeleted, SalesCategory.Name));

            int id = SalesCategory.Id;
            // The || short-circuits, so the first table with a matching SalesCategoryId blocks the
            // delete and the rest are not queried.
            if (DataContext.StockItems.Any(p => p.SalesCategoryId == id) || DataContext.OtherItems.Any(p => p.SalesCategoryId == id)
                || DataContext.LabourItems.Any(p => p.SalesCategoryId == id))
                throw new ValidationException(string.Format("'{0}' is used by one or more items and cannot be deleted.", SalesCategory.Name));

            base.ValidateDelete();
        }

        protected override void OnLoad(EventArgs e)
        {
            // The tax boxes carry the names of the site's tax profile.
            if (!IsDesignMode && CurrentSite.Setting.TaxProfile != null)
            {
                tax1CheckBox.Text = CurrentSite.Setting.TaxProfile.Tax1Name;
                tax2CheckBox.Text = CurrentSite.Setting.TaxProfile.Tax2Name;
                // When the profile has no second tax, the Tax 2 box is hidden. In design mode or
                // with no profile, the default captions stay.
                tax2CheckBox.Visible = CurrentSite.Setting.TaxProfile.Tax2Defined;
            }
            base.OnLoad(e);
        }
    }
}
