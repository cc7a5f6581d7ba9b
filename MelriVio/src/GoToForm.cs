using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Asks for a record number: Number is the text as typed (orders go by document number),
    /// Id is that text as a number, or -1 when it is not one.
    /// </summary>
    public partial class GoToForm : Form
    {
        public GoToForm()
        {
            InitializeComponent();
        }

        public string Number
        {
            get { return numberTextBox.Text.Trim(); }
        }

        public int Id
        {
            get
            {
                int id;
                return int.TryParse(Number, out id) && id >= 0 ? id : -1;
            }
        }
    }
}
