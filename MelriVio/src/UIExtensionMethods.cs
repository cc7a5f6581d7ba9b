using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// List view and string helpers used by the list controls.
    /// </summary>
    public static class UIExtensionMethods
    {
        const string ascendingMark = " \u25B2";
        const string descendingMark = " \u25BC";

        /// <summary>
        /// Marks the sorted column's header with an up or down arrow and clears the mark from the
        /// others.
        /// </summary>
        public static void SetSortIcon(this ListView listView, int columnIndex, SortOrder order)
        {
            foreach (ColumnHeader column in listView.Columns)
            {
                string text = column.Text ?? string.Empty;
                if (text.EndsWith(ascendingMark) || text.EndsWith(descendingMark))
                    text = text.Substring(0, text.Length - ascendingMark.Length);
                if (column.Index == columnIndex && order != SortOrder.None)
                    text += order == SortOrder.Ascending ? ascendingMark : descendingMark;
                column.Text = text;
            }
        }

        /// <summary>
        /// Changes the row count of a virtual list; an unchanged count leaves the list (and its
        /// scroll position) alone.
        /// </summary>
        public static void SetVirtualListSizeWithoutRefresh(this ListView listView, int count)
        {
            if (listView.VirtualListSize != count)
                listView.VirtualListSize = count;
        }

        public static bool IsNotEmpty(this string value)
        {
            return !string.IsNullOrEmpty(value);
        }
    }
}
