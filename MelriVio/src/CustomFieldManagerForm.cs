using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Names the custom fields of each table for the site: one row per table, one column per
    /// field. A table offers only its CustomFieldsCount fields, and the editors show only the
    /// fields that have a name.
    /// </summary>
    public class CustomFieldManagerForm : GridEditForm<CustomField>
    {
        private readonly Dictionary<string, TableName> tables;

        public CustomFieldManagerForm()
        {
            Text = "Custom Fields";
            Width = 1100;
            dataGridView.AllowUserToDeleteRows = false;
            tables = DataContext.TableNames.ToList().ToDictionary(p => p.Name);
            var table = AddColumn("TableName", "Table", 110);
            table.ReadOnly = true;
            for (int i = 1; i <= 10; i++)
                AddColumn("CustomField" + i, "Field " + i, 90);
            dataGridView.CellFormatting += dataGridView_CellFormatting;
            dataGridView.CellBeginEdit += dataGridView_CellBeginEdit;
        }

        /// <summary>
        /// Every table gets a row; a table the site has not named fields for yet gets a new one,
        /// which OK stores.
        /// </summary>
        protected override IEnumerable<CustomField> LoadItems()
        {
            var fields = DataContext.CustomFields.Where(p => p.SiteId == CurrentSiteId).ToList();
            return tables.Values.OrderBy(p => p.FriendlyName).Select(t =>
                fields.FirstOrDefault(p => p.TableName == t.Name) ?? new CustomField { SiteId = CurrentSiteId, TableName = t.Name });
        }

        private int fieldCount(int rowIndex)
        {
            TableName table;
            return tables.TryGetValue(Items[rowIndex].TableName, out table) ? table.CustomFieldsCount : 0;
        }

        private void dataGridView_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= Items.Count)
                return;
            TableName table;
            if (e.ColumnIndex == 0 && e.Value is string && tables.TryGetValue((string)e.Value, out table))
                e.Value = table.FriendlyName;
            else if (e.ColumnIndex > fieldCount(e.RowIndex))
                e.CellStyle.BackColor = System.Drawing.SystemColors.Control;
        }

        private void dataGridView_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            e.Cancel = e.ColumnIndex > fieldCount(e.RowIndex);
        }
    }
}
