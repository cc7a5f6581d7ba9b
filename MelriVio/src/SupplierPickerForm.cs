/*
 * Builds the supplier search dialog. BaseQuery limits rows to the current site's active suppliers
 * sorted by name, and Query narrows them by one word across five text fields. Row turns each
 * supplier into five cells in the order of the columns added in the constructor.
 */
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class SupplierPickerForm : PickerForm<Supplier>
    {
        public SupplierPickerForm()
        {
            Text = "Find Supplier";
            // Column order must match the cell order Row returns.
            AddColumn("#", 50);
            AddColumn("Name", 200);
            AddColumn("Contact", 110);
            AddColumn("City", 90);
            AddColumn("Phone", 90);
        }

        protected override IQueryable<Supplier> BaseQuery
        {
            get { return DataContext.Suppliers.Where(p => p.Site.Id == CurrentSiteId && !p.Inactive).OrderBy(p => p.Name); }
        }

        protected override IQueryable<Supplier> Query(IQueryable<Supplier> query, string word)
        {
            // A supplier matches if the word appears in any of the five fields; Email is searched
            // though it has no column.
            return query.Where(p => p.Name.Contains(word) || p.Contact.Contains(word) || p.City.Contains(word)
                || p.Phone1.Contains(word) || p.Email.Contains(word));
        }

        protected override string[] Row(Supplier item)
        {
            return new[] { item.Id.ToString(), item.Name, item.Contact, item.City, item.Phone1Display };
        }
    }
}
