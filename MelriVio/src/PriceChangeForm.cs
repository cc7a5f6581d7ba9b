/*
 * Derived dialogs override Apply and use DataContext, CurrentSiteId and IncludeInactive to choose
 * the rows to change. They set each new price through Change and add their own filters with
 * AddOption. On OK, a zero value does nothing. Otherwise the user confirms, then Apply runs and
 * SubmitChanges saves the edits, the count is shown and the dialog closes with OK. The base Apply
 * changes nothing and reports 0.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Base of the bulk price change dialogs: prices are raised or lowered by a percentage or an
    /// amount and rounded to cents as the settings say; derived dialogs add their filters and say
    /// which prices change.
    /// </summary>
    public class PriceChangeForm : Form
    {
        MelriVio.Data.DataContext dataContext;
        private NumericUpDown percentNumericUpDown;
        private CheckBox includeInactiveCheckBox;
        private RadioButton amountRadioButton;
        protected FlowLayoutPanel optionsPanel;

        public PriceChangeForm()
        {
            InitializeComponent();
        }

        protected MelriVio.Data.DataContext DataContext
        {
            get { return dataContext ?? (dataContext = new MelriVio.Data.DataContext(Properties.Settings.Default.ConnectionString)); }
        }

        protected int CurrentSiteId
        {
            get { return Properties.Settings.Default.CurrentSiteId; }
        }

        protected bool IncludeInactive
        {
            get { return includeInactiveCheckBox.Checked; }
        }

        /// <summary>Changes the prices in the DataContext and returns how many rows changed.</summary>
        protected virtual int Apply()
        {
            // Apply only edits the objects in the context; okButton_Click submits them.
            return 0;
        }

        /// <summary>A 10% rise on 19.99 gives 21.99 (21.989 rounded to cents); a cut never goes below zero.</summary>
        protected decimal Change(decimal price)
        {
            // In amount mode the value is added as is: 1.50 on 4.00 gives 5.50, and -5.00 on 3.00
            // gives -2.00, which is clamped to 0. A percentage of -100 gives 0, and the field's
            // -1000 lower limit is clamped the same way.
            decimal changed = amountRadioButton.Checked ? price + percentNumericUpDown.Value : price * (1 + percentNumericUpDown.Value / 100m);
            // The rounding mode from settings matters only at an exact half cent, such as 2.125.
            return Math.Max(0m, Math.Round(changed, 2, Properties.Settings.Default.RoundingMethod));
        }

        protected Control AddOption(string caption, Control control)
        {
            optionsPanel.Controls.Add(new Label { Text = caption, AutoSize = true, Margin = new Padding(3, 6, 3, 0) });
            optionsPanel.Controls.Add(control);
            // The flow break after the control starts each new caption on its own row.
            optionsPanel.SetFlowBreak(control, true);
            return control;
        }

        private void okButton_Click(object sender, EventArgs e)
        {
            // A zero change would leave every price as it is, so no confirmation is shown.
            if (percentNumericUpDown.Value == 0)
                return;
            if (MessageBox.Show(string.Format(amountRadioButton.Checked ? "Change the prices by {0:N2}? This cannot be undone." : "Change the prices by {0:N2}%? This cannot be undone.", percentNumericUpDown.Value), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                return;

            int count;
            using (new Hourglass())
            {
                count = Apply();
                // Changes reach the database only here, after Apply has made all of them.
                DataContext.SubmitChanges();
            }
            // The count comes from Apply, not from SubmitChanges.
            MessageBox.Show(string.Format("{0:N0} prices changed.", count), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
            DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            percentNumericUpDown = new NumericUpDown();
            includeInactiveCheckBox = new CheckBox();
            amountRadioButton = new RadioButton();
            var percentRadioButton = new RadioButton();
            optionsPanel = new FlowLayoutPanel();
            var okButton = new Button();
            var cancelButton = new Button();
            ((System.ComponentModel.ISupportInitialize)percentNumericUpDown).BeginInit();
            SuspendLayout();
            // 
            // percentNumericUpDown
            // 
            percentNumericUpDown.DecimalPlaces = 2;
            percentNumericUpDown.Maximum = 1000;
            percentNumericUpDown.Minimum = -1000;
            percentNumericUpDown.TextAlign = HorizontalAlignment.Right;
            percentNumericUpDown.Width = 80;
            // 
            // percentRadioButton, amountRadioButton
            // 
            percentRadioButton.AutoSize = true;
            percentRadioButton.Checked = true;
            percentRadioButton.Text = "%";
            amountRadioButton.AutoSize = true;
            amountRadioButton.Text = "Amount";
            // 
            // includeInactiveCheckBox
            // 
            includeInactiveCheckBox.AutoSize = true;
            includeInactiveCheckBox.Text = "Include inactive items";
            // 
            // optionsPanel
            // 
            optionsPanel.Dock = DockStyle.Top;
            optionsPanel.Height = 150;
            optionsPanel.Padding = new Padding(10);
            // 
            // okButton
            // 
            okButton.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            okButton.Location = new Point(212, 168);
            okButton.Size = new Size(75, 25);
            okButton.Text = "OK";
            okButton.Click += new EventHandler(okButton_Click);
            // 
            // cancelButton
            // 
            cancelButton.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            cancelButton.DialogResult = DialogResult.Cancel;
            cancelButton.Location = new Point(293, 168);
            cancelButton.Size = new Size(75, 25);
            cancelButton.Text = "Cancel";
            // 
            // PriceChangeForm
            // 
            AcceptButton = okButton;
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            BackColor = Color.FromArgb(233, 237, 241);
            CancelButton = cancelButton;
            ClientSize = new Size(380, 205);
            Controls.Add(okButton);
            Controls.Add(cancelButton);
            Controls.Add(optionsPanel);
            Font = new Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            AddOption("Change prices by:", percentNumericUpDown);
            optionsPanel.SetFlowBreak(percentNumericUpDown, false);
            optionsPanel.Controls.Add(percentRadioButton);
            optionsPanel.Controls.Add(amountRadioButton);
            optionsPanel.SetFlowBreak(amountRadioButton, true);
            optionsPanel.Controls.Add(includeInactiveCheckBox);
            optionsPanel.SetFlowBreak(includeInactiveCheckBox, true);
            ((System.ComponentModel.ISupportInitialize)percentNumericUpDown).EndInit();
            ResumeLayout(false);
        }
    }
}
