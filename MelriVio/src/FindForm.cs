using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Asks for the words a list is filtered by; each word must match.
    /// </summary>
    public partial class FindForm : Form
    {
        public FindForm()
        {
            InitializeComponent();
        }

        public string FindString
        {
            get { return findTextBox.Text.Trim(); }
            set { findTextBox.Text = value; }
        }
    }
}
