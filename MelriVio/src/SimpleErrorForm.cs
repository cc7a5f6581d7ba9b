using System;
using System.IO;
using System.Windows.Forms;
using log4net;

namespace MelriVio
{
    /// <summary>
    /// The unhandled-error dialog. Each error is also written as XML into the Error Reporting
    /// folder beside the executable, from where Program.TransmitErrorReports sends it at the next
    /// start.
    /// </summary>
    public partial class SimpleErrorForm : Form
    {
        private static readonly ILog log = LogManager.GetLogger(typeof(SimpleErrorForm));

        public SimpleErrorForm()
        {
            InitializeComponent();
        }

        public static void ShowError(Exception ex)
        {
            try
            {
                string folder = Path.Combine(Application.StartupPath, "Error Reporting");
                Directory.CreateDirectory(folder);
                File.WriteAllText(Path.Combine(folder, string.Format("{0:yyyyMMddHHmmssfff}-{1:N}.xml", DateTime.UtcNow, Guid.NewGuid())), ex.ToXmlString(), System.Text.Encoding.Unicode);
            }
            catch (Exception writeException)
            {
                log.Error("Writing the error report failed", writeException);
            }

            using (var form = new SimpleErrorForm())
            {
                form.Text = Application.ProductName;
                form.messageLabel.Text = ex.Message;
                form.detailsTextBox.Text = ex.ToString();
                form.ActiveControl = form.closeButton;
                form.ShowDialog();
            }
        }
    }
}
