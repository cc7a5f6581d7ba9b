/*
 * Applies the base form's Change rule to the chosen SellingPrice fields of the current site's
 * stock items. The constructor adds a category drop-down, headed by an all-categories entry with
 * Id 0, and four price check boxes that start checked. Apply builds a query from those choices and
 * IncludeInactive, loads the matching items, rewrites each checked price in memory and returns how
 * many items matched.
 */
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Changes the chosen selling prices of the site's stock items, of all stock categories or of
    /// one.
    /// </summary>
    public class StockItemPriceChangeForm : PriceChangeForm
    {
        private ComboBox stockCategoryComboBox;
        private CheckBox[] priceCheckBoxes;

        public StockItemPriceChangeForm()
        {
            Text = "Stock Items Price Change";
            // The first ToList runs the site filter and the sort in the database, and the
            // projection to Id/Name pairs happens in memory. The result must be a List so the
            // all-categories entry can be inserted.
            var categories = DataContext.StockCategories.Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.FriendlyName).ToList()
                .Select(p => new { Id = p.Id, Name = p.FriendlyName }).ToList();
            // Id 0 means no category filter, because Apply treats only values above 0 as a
            // category Id. This anonymous type matches the projection's member names, types and
            // order, so it is the same type and Insert compiles.
            categories.Insert(0, new { Id = 0, Name = "(All stock categories)" });
            stockCategoryComboBox = (ComboBox)AddOption("Stock category:", new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 220, DataSource = categories, DisplayMember = "Name", ValueMember = "Id" });
            // Range(1, 4) yields Price 1 to Price 4; array index 0 maps to SellingPrice1 in Apply.
            priceCheckBoxes = Enumerable.Range(1, 4).Select(i => new CheckBox { Text = "Price " + i, Checked = true, AutoSize = true }).ToArray();
            optionsPanel.Controls.AddRange(priceCheckBoxes);
        }

        protected override int Apply()
        {
            // The cast holds because ValueMember is Id and every entry carries an int Id.
            int stockCategoryId = (int)stockCategoryComboBox.SelectedValue;
            var query = DataContext.StockItems.Where(p => p.SiteId == CurrentSiteId);
            if (stockCategoryId > 0)
                query = query.Where(p => p.StockCategoryId == stockCategoryId);
            if (!IncludeInactive)
                query = query.Where(p => !p.Inactive);

            var stockItems = query.ToList();
            foreach (var stockItem in stockItems)
            {
                if (priceCheckBoxes[0].Checked) stockItem.SellingPrice1 = Change(stockItem.SellingPrice1);
                if (priceCheckBoxes[1].Checked) stockItem.SellingPrice2 = Change(stockItem.SellingPrice2);
                if (priceCheckBoxes[2].Checked) stockItem.SellingPrice3 = Change(stockItem.SellingPrice3);
                if (priceCheckBoxes[3].Checked) stockItem.SellingPrice4 = Change(stockItem.SellingPrice4);
            }
            // The count includes every matched item, even when no price box is checked; Apply
            // itself saves nothing.
            return stockItems.Count;
        }
    }
}
