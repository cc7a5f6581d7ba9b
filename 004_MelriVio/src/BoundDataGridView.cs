using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// A grid whose new row adds an item to its bound list. Mono's own handling of the new row of a
    /// bound grid adds the item twice and later removes the row being typed in, then throws; here
    /// the item is added once, and dropped again when the user leaves it untouched.
    /// </summary>
    public class BoundDataGridView : DataGridView
    {
        private bool adding;
        private object newItem;

        private CurrencyManager Manager
        {
            get { return DataSource == null ? null : BindingContext[DataSource, DataMember] as CurrencyManager; }
        }

        protected override void OnUserAddedRow(DataGridViewRowEventArgs e)
        {
            var manager = Manager;
            if (manager == null)
            {
                base.OnUserAddedRow(e);
                return;
            }
            if (adding)
                return;

            adding = true;
            try
            {
                // The new row is taken away while the item is added, so the item's row lands where
                // the new row was, and the new row comes back below it.
                var column = CurrentCell == null ? 0 : CurrentCell.ColumnIndex;
                AllowUserToAddRows = false;
                manager.AddNew();
                newItem = manager.Current;
                AllowUserToAddRows = true;
                CurrentCell = this[column, Rows.Count - 2];
            }
            finally
            {
                adding = false;
            }
        }

        protected override void OnCellValueChanged(DataGridViewCellEventArgs e)
        {
            if (e.RowIndex >= 0 && e.RowIndex < Rows.Count && Rows[e.RowIndex].DataBoundItem == newItem)
                newItem = null;
            base.OnCellValueChanged(e);
        }

        protected override void OnRowLeave(DataGridViewCellEventArgs e)
        {
            base.OnRowLeave(e);
            var item = newItem;
            if (item == null || adding || IsCurrentCellDirty)
                return;

            newItem = null;
            BeginInvoke((MethodInvoker)delegate
            {
                adding = true;
                try
                {
                    Manager.List.Remove(item);
                }
                finally
                {
                    adding = false;
                }
            });
        }
    }
}
