/*
 * Search picker over the current site's active customers, sorted by last name and then first name.
 * Each search word narrows the query, and each row shows five values matching the five columns
 * added in the constructor.
 */
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class CustomerPickerForm : PickerForm<Customer>
    {
        public CustomerPickerForm()
        {
            Text = "Find Customer";
            AddColumn("#", 50);
            AddColumn("Name", 200);
            AddColumn("Address", 140);
            AddColumn("City", 90);
            AddColumn("Phone", 90);
        }

        protected override IQueryable<Customer> BaseQuery
        {
            get
            {
                // Inactive customers and other sites' customers never appear, whatever is typed.
                return DataContext.Customers.Where(p => p.SiteId == CurrentSiteId && !p.Inactive)
                    .OrderBy(p => p.LastName).ThenBy(p => p.FirstName);
            }
        }

        protected override IQueryable<Customer> Query(IQueryable<Customer> query, string word)
        {
            // A word matches when any of these seven fields contains it. Phone2, Phone3 and
            // Province are not searched here.
            return query.Where(p => p.FirstName.Contains(word) || p.LastName.Contains(word) || p.Contact.Contains(word)
                || p.Address.Contains(word) || p.City.Contains(word) || p.Phone1.Contains(word) || p.Email.Contains(word));
        }

        protected override string[] Row(Customer item)
        {
            // Value order must match the AddColumn order above.
            return new[] { item.Id.ToString(), item.FullName, item.Address, item.City, item.Phone1 };
        }
    }
}
