/*
 * Shows the current site's additional fees in an editable grid, one row per fee ordered by name,
 * with columns for name, amount, sales category and inactive flag. The base grid form drives the
 * edit cycle: LoadItems fills it, NewItem creates each added row, and ValidateItem can reject a
 * row by throwing a ValidationException.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// The site's additional fees (e.g. disposal fees), which stock items can carry; the sales
    /// category decides how a fee is taxed.
    /// </summary>
    public class AdditionalFeeListForm : GridEditForm<AdditionalFee>
    {
        public AdditionalFeeListForm()
        {
            Text = "Additional Fees";
            Width = 640;
            AddColumn("Name", "Name", 220);
            AddColumn("Amount", "Amount", 80).DefaultCellStyle.Format = "N2";
            // The drop-down offers only the site's active sales categories, sorted by name and
            // read once when the form is built. It stores the category Id in SalesCategoryId and
            // shows its Name.
            AddColumn(new DataGridViewComboBoxColumn
                {
                    DataSource = DataContext.SalesCategories.Where(p => p.SiteId == CurrentSiteId && !p.Inactive).OrderBy(p => p.Name).ToList(),
                    ValueMember = "Id",
                    DisplayMember = "Name"
                }, "SalesCategoryId", "Sales Category", 160);
            AddColumn(new DataGridViewCheckBoxColumn(), "Inactive", "Inactive", 60);
        }

        protected override IEnumerable<AdditionalFee> LoadItems()
        {
            // Inactive fees are listed too, unlike the sales category list above.
            return DataContext.GetTable<AdditionalFee>().Where(p => p.SiteId == CurrentSiteId).OrderBy(p => p.Name);
        }

        protected override AdditionalFee NewItem()
        {
            // New rows are stamped with the current site so that LoadItems' site filter finds them
            // again.
            return new AdditionalFee { SiteId = CurrentSiteId };
        }

        protected override void ValidateItem(AdditionalFee item)
        {
            // Names made only of whitespace are rejected along with empty ones.
            if (string.IsNullOrWhiteSpace(item.Name))
                throw new ValidationException(Properties.Resources.NameCannotBeEmpty);
        }
    }
}
