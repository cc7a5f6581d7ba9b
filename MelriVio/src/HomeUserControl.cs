using System;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// The Home tab: a month calendar that the main window attaches to the appointments calendar;
    /// picking dates there shows them on the Appointments tab.
    /// </summary>
    public partial class HomeUserControl : BaseUserControl
    {
        public event EventHandler<DateRangeEventArgs> DateSelected;

        /// <summary>Raised once on load; the sender is this control's date picker.</summary>
        public event EventHandler RequestAttachToCalendar;

        public HomeUserControl()
        {
            InitializeComponent();
        }

        public void AddOrder()
        {
            if (!Core.AuthenticatedUser.Role.OrdersCanCreateOrder)
                return;
            var form = new OrderForm();
            form.Add();
            form.Show();
        }

        public void AddEstimate()
        {
            if (!Core.AuthenticatedUser.Role.OrdersCanCreateEstimate)
                return;
            var form = new OrderForm();
            form.AddEstimate();
            form.Show();
        }

        private void HomeUserControl_Load(object sender, EventArgs e)
        {
            if (IsDesignMode)
                return;
            titleLabel.Text = Program.CurrentSite.Company.Name;
            if (RequestAttachToCalendar != null)
                RequestAttachToCalendar(axDatePicker1, EventArgs.Empty);
        }

        private void axDatePicker1_SelectionChanged(object sender, EventArgs e)
        {
            if (DateSelected != null)
                DateSelected(this, new DateRangeEventArgs(axDatePicker1.SelectionStart, axDatePicker1.SelectionEnd));
        }
    }
}
