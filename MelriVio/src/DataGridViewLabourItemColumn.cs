using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Grid column of labour items, shown and edited through DataGridViewLabourItemCell.
    /// </summary>
    public class DataGridViewLabourItemColumn : DataGridViewColumn
    {
        public DataGridViewLabourItemColumn()
            : base(new DataGridViewLabourItemCell())
        {
        }
    }
}
