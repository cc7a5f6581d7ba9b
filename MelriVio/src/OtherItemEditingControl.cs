/*
 * Supplies the item editor with the active other items of the host's current site, sorted by name.
 */
using System.Collections.Generic;
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class OtherItemEditingControl : ItemEditingControl<OtherItem>
    {
        protected override IEnumerable<OtherItem> GetItems(DataUserControl host)
        {
            int siteId = host.CurrentSiteId;
            return host.DataContext.OtherItems.Where(p => p.SiteId == siteId && !p.Inactive).OrderBy(p => p.Name);
        }
    }
}
