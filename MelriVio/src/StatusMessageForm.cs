using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Modeless "please wait" window; Status replaces the message and repaints at once, since the
    /// caller keeps the UI thread busy.
    /// </summary>
    public partial class StatusMessageForm : Form
    {
        public StatusMessageForm()
        {
            InitializeComponent();
        }

        public string Status
        {
            get { return statusLabel.Text; }
            set
            {
                statusLabel.Text = value;
                statusLabel.Refresh();
            }
        }
    }
}
