/*
 * Lets a grid column hold a StockItem object instead of text. The cell shows the item's
 * DisplayName and edits through StockItemEditingControl. The formatted value that comes back from
 * an edit is stored as the Value exactly as received.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;

using MelriVio.Data;

namespace MelriVio
{
    public class DataGridViewStockItemCell : DataGridViewTextBoxCell
    {
        public override void InitializeEditingControl(int rowIndex, object initialFormattedValue, DataGridViewCellStyle dataGridViewCellStyle)
        {
            // EditType makes the grid create a StockItemEditingControl, so this cast matches. The
            // text box cell's setup is not run: under Mono it puts a text box in the editor's place.
            StockItemEditingControl ctl = this.DataGridView.EditingControl as StockItemEditingControl;
            // A DBNull value from an empty or new row becomes null here, so the editor opens with
            // no item.
            ctl.Value = this.Value as StockItem;
        }

        public override Type EditType
        {
            get
            {
                return typeof(StockItemEditingControl);
            }
        }

        public override Type ValueType
        {
            get
            {
                return typeof(StockItem);
            }
        }

        public override object DefaultNewRowValue
        {
            get
            {
                // New rows hold DBNull until an item is chosen, and the base formatting displays
                // them.
                return DBNull.Value;
            }
        }

        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            // The object passes through unparsed, so it should already be a StockItem.
            return formattedValue;
        }

        protected override object GetFormattedValue(object value, int rowIndex, ref DataGridViewCellStyle cellStyle, TypeConverter valueTypeConverter, TypeConverter formattedValueTypeConverter, DataGridViewDataErrorContexts context)
        {
            if (value == DBNull.Value || value == null)
            {
                return base.GetFormattedValue(value, rowIndex, ref cellStyle, valueTypeConverter, formattedValueTypeConverter, context);
            }
            else
            {
                // A non-null value that is not a StockItem makes this cast throw.
                return ((StockItem)value).DisplayName;
            }
        }
    }
}
