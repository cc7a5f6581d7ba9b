/*
 * Supplies the item editor with the current site's active labour items, sorted by code, then by
 * description.
 */
using System.Collections.Generic;
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class LabourItemEditingControl : ItemEditingControl<LabourItem>
    {
        protected override IEnumerable<LabourItem> GetItems(DataUserControl host)
        {
            return host.CurrentSite.LabourItems.Where(p => !p.Inactive).OrderBy(p => p.Code).ThenBy(p => p.Description);
        }
    }
}
