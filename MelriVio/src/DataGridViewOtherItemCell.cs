/*
 * Lets a grid column hold an OtherItem object instead of text. The cell displays the item's
 * DisplayName and uses OtherItemEditingControl for editing. The formatted value returned at the
 * end of an edit becomes the cell's Value without conversion.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;

using MelriVio.Data;

namespace MelriVio
{
    public class DataGridViewOtherItemCell : DataGridViewTextBoxCell
    {
        public override void InitializeEditingControl(int rowIndex, object initialFormattedValue, DataGridViewCellStyle dataGridViewCellStyle)
        {
            // EditType makes the grid create an OtherItemEditingControl, so this cast matches. The
            // text box cell's setup is not run: under Mono it puts a text box in the editor's place.
            OtherItemEditingControl ctl = this.DataGridView.EditingControl as OtherItemEditingControl;
            // DBNull in an empty or new row turns into null through the as-cast, so the editor
            // starts with no item.
            ctl.Value = this.Value as OtherItem;
        }

        public override Type EditType
        {
            get
            {
                return typeof(OtherItemEditingControl);
            }
        }

        public override Type ValueType
        {
            get
            {
                return typeof(OtherItem);
            }
        }

        public override object DefaultNewRowValue
        {
            get
            {
                // DBNull marks a row with no item yet, and the base formatting shows it.
                return DBNull.Value;
            }
        }

        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            // No parsing takes place, so the value is expected to be an OtherItem already.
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
                // Non-null values other than an OtherItem make this cast throw.
                return ((OtherItem)value).DisplayName;
            }
        }
    }
}
