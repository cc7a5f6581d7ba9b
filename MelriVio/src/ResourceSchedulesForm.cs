/*
 * Shows the current site's resource schedules in a grid: LoadItems reads only schedules whose
 * SiteId equals CurrentSiteId, sorted by name, NewItem gives new rows that same site, and
 * ValidateItem rejects rows without a name.
 */
using System.Collections.Generic;
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The site's resource schedules (bays), which appointments and orders are booked into.
    /// </summary>
    public class ResourceSchedulesForm : GridEditForm<ResourceSchedule>
    {
        public ResourceSchedulesForm()
        {
            Text = "Resource Schedules";
            // A schedule whose Name is null shows an empty cell.
            AddColumn("Name", "Name", 300).DefaultCellStyle.NullValue = string.Empty;
        }

        protected override IEnumerable<ResourceSchedule> LoadItems()
        {
            return DataContext.GetTable<ResourceSchedule>().Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.Name);
        }

        protected override ResourceSchedule NewItem()
        {
            return new ResourceSchedule { SiteId = CurrentSiteId };
        }

        protected override void ValidateItem(ResourceSchedule item)
        {
            // Names made only of spaces also count as empty.
            if (string.IsNullOrWhiteSpace(item.Name))
                throw new ValidationException(Properties.Resources.NameCannotBeEmpty);
        }
    }
}
