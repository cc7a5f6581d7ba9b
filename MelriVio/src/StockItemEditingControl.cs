/*
 * Offers the host's active stock items for its current site, in name order, as
 * ItemEditingControl's choices.
 */
using System.Collections.Generic;
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class StockItemEditingControl : ItemEditingControl<StockItem>
    {
        protected override IEnumerable<StockItem> GetItems(DataUserControl host)
        {
            int siteId = host.CurrentSiteId;
            return host.DataContext.StockItems.Where(p => p.SiteId == siteId && !p.Inactive).OrderBy(p => p.Name);
        }
    }
}
