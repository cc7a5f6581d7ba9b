using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Grid editor of an order line's item (labour code, stock item or other item): a combo box
    /// of the site's active items, typed into with completion. The items come from the data
    /// context of the control hosting the grid, so the picked entity can be set on the line as
    /// it is. Picking an item raises ItemSelected at once, before the cell is committed.
    /// </summary>
    public abstract class ItemEditingControl<T> : ComboBox, IDataGridViewEditingControl where T : class
    {
        private T value;

        protected ItemEditingControl()
        {
            DisplayMember = "DisplayName";
            DropDownStyle = ComboBoxStyle.DropDown;
            AutoCompleteMode = AutoCompleteMode.SuggestAppend;
            AutoCompleteSource = AutoCompleteSource.ListItems;
        }

        public event EventHandler ItemSelected;

        /// <summary>The picked item; the item the cell held while nothing else is picked.</summary>
        public T Value
        {
            get { return SelectedItem as T ?? value; }
            set
            {
                this.value = value;
                loadItems();
                SelectedItem = value;
            }
        }

        protected abstract IEnumerable<T> GetItems(DataUserControl host);

        /// <summary>Mono adds the editor to the grid without setting EditingControlDataGridView.</summary>
        private DataGridView grid
        {
            get { return EditingControlDataGridView ?? Parent as DataGridView ?? (Parent == null ? null : Parent.Parent as DataGridView); }
        }

        private void loadItems()
        {
            if (DataSource != null || grid == null)
                return;
            Control host = grid.Parent;
            while (host != null && !(host is DataUserControl))
                host = host.Parent;
            if (host != null)
                DataSource = GetItems((DataUserControl)host).ToList();
        }

        protected override void OnSelectionChangeCommitted(EventArgs e)
        {
            base.OnSelectionChangeCommitted(e);
            EditingControlValueChanged = true;
            if (grid != null)
                grid.NotifyCurrentCellDirty(true);
            if (ItemSelected != null)
                ItemSelected(this, EventArgs.Empty);
        }

        #region IDataGridViewEditingControl

        public DataGridView EditingControlDataGridView { get; set; }

        public int EditingControlRowIndex { get; set; }

        public bool EditingControlValueChanged { get; set; }

        public object EditingControlFormattedValue
        {
            get { return Value; }
            set { }
        }

        public Cursor EditingPanelCursor
        {
            get { return base.Cursor; }
        }

        public bool RepositionEditingControlOnValueChange
        {
            get { return false; }
        }

        public object GetEditingControlFormattedValue(DataGridViewDataErrorContexts context)
        {
            return Value;
        }

        public void ApplyCellStyleToEditingControl(DataGridViewCellStyle dataGridViewCellStyle)
        {
            Font = dataGridViewCellStyle.Font;
        }

        /// <summary>
        /// The combo box keeps the keys it needs to move in its list and in its text.
        /// </summary>
        public bool EditingControlWantsInputKey(Keys keyData, bool dataGridViewWantsInputKey)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up:
                case Keys.Down:
                case Keys.Left:
                case Keys.Right:
                case Keys.Home:
                case Keys.End:
                    return true;
                case Keys.Enter:
                case Keys.Escape:
                    return DroppedDown;
            }
            return !dataGridViewWantsInputKey;
        }

        public void PrepareEditingControlForEdit(bool selectAll)
        {
            loadItems();
            SelectedItem = value;
            if (selectAll)
                SelectAll();
        }

        #endregion
    }
}
