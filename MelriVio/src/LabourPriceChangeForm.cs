/*
 * Extends the price-change dialog with a labour-item picker. When applied, it runs the amount of
 * each matching labour sub-item of the current site through Change and reports how many sub-items
 * it handled.
 */
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Changes the amounts of the site's labour sub-items, of all labour items or of one.
    /// </summary>
    public class LabourPriceChangeForm : PriceChangeForm
    {
        private ComboBox labourItemComboBox;

        public LabourPriceChangeForm()
        {
            Text = "Labour Price Change";
            // ToList ends the database query first, so the string.Format projection runs in
            // memory.
            var items = DataContext.LabourItems.Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.Code).ToList()
                .Select(p => new { Id = p.Id, Name = string.Format("{0} - {1}", p.Code, p.Description) }).ToList();
            // Id 0 stands for all items, because Apply filters by labour item only when the id is
            // above 0.
            items.Insert(0, new { Id = 0, Name = "(All labour items)" });
            labourItemComboBox = (ComboBox)AddOption("Labour item:", new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 250, DataSource = items, DisplayMember = "Name", ValueMember = "Id" });
        }

        protected override int Apply()
        {
            int labourItemId = (int)labourItemComboBox.SelectedValue;
            var query = DataContext.GetTable<LabourSubItem>().Where(p => p.SiteId == CurrentSiteId);
            if (labourItemId > 0)
                query = query.Where(p => p.LabourItemId == labourItemId);
            // Excluding inactive records also skips active sub-items whose labour item is
            // inactive.
            if (!IncludeInactive)
                query = query.Where(p => !p.Inactive && !p.LabourItem.Inactive);

            var subItems = query.ToList();
            foreach (var subItem in subItems)
                subItem.Amount = Change(subItem.Amount);
            // This is the number of sub-items passed through Change, whether or not their amount
            // differed.
            return subItems.Count;
        }
    }
}
