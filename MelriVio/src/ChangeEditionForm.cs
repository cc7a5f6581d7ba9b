/*
 * Lists the editions and keeps the preset or current one selected. Load reads the distinct
 * editions from EditionProperties through a short-lived DataContext. It adds the chosen edition
 * when missing, so that edition can still be picked. OK closes the dialog only when an edition is
 * set.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Picks the product edition of the site: the editions that have edition properties, plus the
    /// site's current one.
    /// </summary>
    public partial class ChangeEditionForm : Form
    {
        public ChangeEditionForm()
        {
            InitializeComponent();
        }

        [DefaultValue(false)]
        public bool ShowRestart
        {
            get { return restartLabel.Visible; }
            set { restartLabel.Visible = value; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Edition
        {
            get { return editionComboBox.Text; }
            set { editionComboBox.Text = value; }
        }

        private void ChangeEditionForm_Load(object sender, EventArgs e)
        {
            // An Edition set before showing wins; the current site's edition is used only when
            // none was set.
            string current = string.IsNullOrEmpty(Edition) && Program.CurrentSite != null ? Program.CurrentSite.Edition : Edition;
            using (var dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString))
            {
                var editions = dataContext.EditionProperties.Select(p => p.Edition).Distinct().ToList();
                if (!string.IsNullOrEmpty(current) && !editions.Contains(current))
                    editions.Add(current);
                // Null and empty editions are dropped and the rest sorted, so the current one also
                // lands in order.
                editionComboBox.Items.AddRange(editions.Where(p => !string.IsNullOrEmpty(p)).OrderBy(p => p).ToArray());
            }
            // Set after the items are loaded, so the combo box can match the text to an item.
            Edition = current;
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // A blank edition leaves the dialog open with no message.
            if (string.IsNullOrWhiteSpace(Edition))
                return;
            DialogResult = DialogResult.OK;
        }
    }
}
