using System;
using System.Windows.Forms;
using System.ComponentModel;

using MelriVio.Data;

namespace MelriVio
{
    /// <summary>
    /// Grid cell whose value is an OtherItem object; it shows the item's DisplayName and edits it
    /// through OtherItemEditingControl.
    /// </summary>
    public class DataGridViewOtherItemCell : DataGridViewTextBoxCell
    {
        public override void InitializeEditingControl(int rowIndex, object initialFormattedValue, DataGridViewCellStyle dataGridViewCellStyle)
        {
            base.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle);

            // EditType makes the grid create an OtherItemEditingControl, so this cast matches;
            // base setup runs first, then the item is handed over.
            OtherItemEditingControl ctl = this.DataGridView.EditingControl as OtherItemEditingControl;
            ctl.Value = (OtherItem)this.Value;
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
                return DBNull.Value;
            }
        }

        /// <summary>
        /// Whatever the editor supplies is stored as it is, with no type conversion.
        /// </summary>
        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            return formattedValue;
        }

        protected override object GetFormattedValue(object value, int rowIndex, ref DataGridViewCellStyle cellStyle, TypeConverter valueTypeConverter, TypeConverter formattedValueTypeConverter, DataGridViewDataErrorContexts context)
        {
            // Null and the DBNull new-row default fall back to base formatting.
            if (value == DBNull.Value || value == null)
            {
                return base.GetFormattedValue(value, rowIndex, ref cellStyle, valueTypeConverter, formattedValueTypeConverter, context);
            }
            else
            {
                return ((OtherItem)value).DisplayName;
            }
        }
    }
}
