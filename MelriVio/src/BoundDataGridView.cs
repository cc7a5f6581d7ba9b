using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// A grid whose new row adds an item to its bound list. Mono's own handling of the new row of a
    /// bound grid adds the item twice and later removes the row being typed in, then throws; here
    /// the item is added once, and dropped again when the user leaves it without editing a cell.
    /// Under Mono CellValidated is raised once the cell holds its new value (as in .NET), and combo
    /// box cells give the value of the item picked rather than its text.
    /// </summary>
    public class BoundDataGridView : DataGridView
    {
        private static readonly bool mono = Type.GetType("Mono.Runtime") != null;
        private bool adding;
        private object newItem;
        private DataGridViewCellEventArgs validated;
        private bool keying;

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

        protected override void OnColumnAdded(DataGridViewColumnEventArgs e)
        {
            var column = e.Column as DataGridViewComboBoxColumn;
            if (mono && column != null && !(column.CellTemplate is ComboBoxCell))
                column.CellTemplate = new ComboBoxCell { DataSource = column.DataSource, DisplayMember = column.DisplayMember, ValueMember = column.ValueMember };
            base.OnColumnAdded(e);
        }

        protected override void OnCellValidated(DataGridViewCellEventArgs e)
        {
            // Mono raises this before the cell takes its new value; it is raised when the edit ends.
            if (mono)
                validated = e;
            else
                base.OnCellValidated(e);
        }

        protected override void OnCellEndEdit(DataGridViewCellEventArgs e)
        {
            if (e.RowIndex >= 0 && e.RowIndex < Rows.Count && Rows[e.RowIndex].DataBoundItem == newItem)
                newItem = null;
            if (!keying)
                raiseValidated();
            base.OnCellEndEdit(e);
        }

        /// <summary>
        /// Raises the CellValidated held back; a handler that resets the bindings loses Mono's
        /// current cell, which is put back.
        /// </summary>
        private void raiseValidated()
        {
            if (validated == null)
                return;
            var args = validated;
            var address = CurrentCellAddress;
            validated = null;
            adding = true;
            try
            {
                base.OnCellValidated(args);
                if (CurrentCellAddress != address && address.X >= 0 && address.Y >= 0 && address.Y < Rows.Count)
                    CurrentCell = this[address.X, address.Y];
            }
            finally
            {
                adding = false;
            }
        }

        protected override void OnRowLeave(DataGridViewCellEventArgs e)
        {
            base.OnRowLeave(e);
            var item = newItem;
            if (item == null || adding || IsCurrentCellDirty)
                return;

            newItem = null;
            BeginInvoke((MethodInvoker)delegate { remove(item); });
        }

        private void remove(object item)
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
        }

        protected override void OnLeave(EventArgs e)
        {
            // .NET commits a typed new row when the grid loses the focus; Mono leaves it pending
            // (an EntitySet's list adds it to the set only then). An untouched new item goes.
            if (mono && newItem == null && Manager != null)
                Manager.EndCurrentEdit();
            if (newItem != null && !IsCurrentCellDirty)
            {
                var item = newItem;
                newItem = null;
                remove(item);
            }
            base.OnLeave(e);
        }

        protected override bool ProcessDataGridViewKey(KeyEventArgs e)
        {
            // Mono's Delete key deletes the selected rows without raising UserDeletingRow; a row it cancels stays.
            if (mono && e.KeyCode == Keys.Delete && AllowUserToDeleteRows && !IsCurrentCellInEditMode)
                foreach (DataGridViewRow row in new ArrayList(SelectedRows))
                {
                    var deleting = new DataGridViewRowCancelEventArgs(row);
                    if (!row.IsNewRow)
                        OnUserDeletingRow(deleting);
                    row.Selected = !deleting.Cancel;
                }
            // A key that ends an edit also moves the current cell, which Mono does from the cell it
            // had; CellValidated is raised once the key is done.
            keying = true;
            try
            {
                return base.ProcessDataGridViewKey(e);
            }
            finally
            {
                keying = false;
                raiseValidated();
            }
        }

        /// <summary>A combo box cell that parses the text shown into the ValueMember of the item with that text.</summary>
        private class ComboBoxCell : DataGridViewComboBoxCell
        {
            public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
            {
                var list = DataSource is IListSource ? ((IListSource)DataSource).GetList() : DataSource as IList;
                if (list != null && !string.IsNullOrEmpty(ValueMember))
                {
                    foreach (var item in list)
                    {
                        var properties = TypeDescriptor.GetProperties(item);
                        if (Equals(Convert.ToString(properties[DisplayMember].GetValue(item)), formattedValue))
                            return properties[ValueMember].GetValue(item);
                    }
                }
                return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
            }
        }
    }
}
