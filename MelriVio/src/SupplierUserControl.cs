/*
 * Binds a supplier's name, address, phone and email fields to input controls and adds supplier
 * rules to the generic item editor. New suppliers get the current site and its default province
 * and country. A loaded supplier becomes read-only unless the role allows editing. ValidateItem
 * requires a non-blank name before the base checks run. ValidateDelete refuses while any stock
 * item, as primary or secondary supplier, or any other item still points at the supplier.
 */
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    public class SupplierUserControl : EntityItemUserControl<Supplier>
    {
        public SupplierUserControl()
        {
            Name = "SupplierUserControl";
            // The third argument names the bound Supplier property as a string, so renaming the
            // property does not update it.
            AddField("Name:", new TextBox(), "Name");
            AddField("Contact:", new TextBox(), "Contact");
            AddField("Address:", new TextBox(), "Address");
            AddField("City:", new TextBox(), "City");
            AddField("Province:", new TextBox(), "Province");
            AddField("Country:", new TextBox(), "Country");
            AddField("Postal Code:", new TextBox(), "PostalCode");
            AddField("Phone 1:", new TextBox(), "Phone1");
            AddField("Phone 2:", new TextBox(), "Phone2");
            AddField("Phone 3:", new TextBox(), "Phone3");
            AddField("Email:", new TextBox(), "Email");
            AddField("Inactive", new CheckBox(), "Inactive");
        }

        /// <summary>
        /// Hidden from the designer's property grid and from designer serialization; it only
        /// returns the loaded Item.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Supplier Supplier
        {
            get { return Item; }
        }

        public override string DisplayText
        {
            // An empty control or an unsaved supplier (Id 0) falls back to the base text.
            get { return Supplier == null || Supplier.Id == 0 ? base.DisplayText : Supplier.Name; }
        }

        protected override string CustomFieldTable
        {
            get { return "Suppliers"; }
        }

        /// <summary>
        /// A new supplier starts in the site's default province and country.
        /// </summary>
        protected override void InitializeNew(Supplier item)
        {
            // Setting the site ties the new supplier to the current site, which the picker's site
            // filter depends on.
            item.Site = CurrentSite;
            item.Province = CurrentSite.Setting.DefaultProvince;
            item.Country = CurrentSite.Setting.DefaultCountry;
        }

        protected override void OnItemLoaded()
        {
            // Recomputed on every load, so the current role decides edit access for each item
            // shown.
            ReadOnly = !Core.AuthenticatedUser.Role.SuppliersCanEdit;
        }

        public override void ValidateItem()
        {
            // With no supplier loaded nothing is checked, and the base checks are skipped too.
            if (Supplier == null)
                return;

            // A name of only whitespace counts as empty.
            if (string.IsNullOrWhiteSpace(Supplier.Name))
                throw new ValidationException(Resources.NameCannotBeEmpty);

            base.ValidateItem();
        }

        /// <summary>
        /// A supplier that stock or other items still name cannot be deleted.
        /// </summary>
        protected override void ValidateDelete()
        {
            // Id 0 marks an unsaved supplier that nothing can refer to yet, so the usage checks
            // and the base checks are skipped.
            int? id = Supplier.Id;
            if (id == 0)
                return;

            // A reference in either table blocks the delete with a message naming the supplier.
            if (DataContext.StockItems.Any(p => p.PrimarySupplierId == id || p.SecondarySupplierId == id)
                || DataContext.OtherItems.Any(p => p.SupplierId == id))
                throw new ValidationException(string.Format("'{0}' is used by one or more items and cannot be deleted.", Supplier.Name));

            base.ValidateDelete();
        }
    }
}
