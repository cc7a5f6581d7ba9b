using System;
using System.ComponentModel;

namespace MelriVio
{
    /// <summary>
    /// A list whose chosen row is handed to the host picker form: SetSelectedItem (double-click or
    /// Enter in derived lists) sets SelectedItem and raises ItemSelected.
    /// </summary>
    public partial class PickListUserControl : DataListUserControl
    {
        public event EventHandler ItemSelected;

        public PickListUserControl()
        {
            InitializeComponent();
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public object SelectedItem { get; set; }

        public virtual void SetSelectedItem()
        {
            if (ItemSelected != null)
                ItemSelected(this, EventArgs.Empty);
        }
    }
}
