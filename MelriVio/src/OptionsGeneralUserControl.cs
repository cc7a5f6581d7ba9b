/*
 * Fills this options page's lookup lists when it loads and binds the page to the current site. The
 * designer binds each control to siteBindingSource through paths such as "Setting.TaxProfile", and
 * bindToSetting walks the control tree to move those bindings onto the site's Setting object
 * directly. The three buttons each open a separate editor form modally.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public partial class OptionsGeneralUserControl : DataItemUserControl
    {
        public OptionsGeneralUserControl()
        {
            InitializeComponent();
        }

        private void OptionsGeneralUserControl_Load(object sender, EventArgs e)
        {
            // Stops here in design mode, so the designer never reaches CurrentSite or DataContext.
            if (IsDesignMode)
                return;

            // Active sales categories sorted by name. Each ToList below runs this query again, so
            // each of the four category boxes gets its own list.
            var categories = from p in CurrentSite.SalesCategories where !p.Inactive
                             orderby p.Name select p;

            labourSalesCategoryBindingSource.DataSource = categories.ToList();
            partsSalesCategoryBindingSource.DataSource = categories.ToList();
            feesSalesCategoryBindingSource.DataSource = categories.ToList();
            discountSalesCategoryBindingSource.DataSource = categories.ToList();

            // Only tax profiles belonging to the current site are offered.
            taxProfileBindingSource.DataSource = from p in DataContext.TaxProfiles
                             where p.Site == CurrentSite
                             orderby p.Name select p;

            siteBindingSource.DataSource = CurrentSite;

            // Mono binds no "Setting.X" path of the site, so those bindings are made on the Setting itself.
            bindToSetting(this, new BindingSource(components) { DataSource = CurrentSite.Setting });
        }

        private static void bindToSetting(Control parent, BindingSource setting)
        {
            foreach (Control control in parent.Controls)
            {
                // A binding to "Setting.TaxProfile" has BindingPath "Setting" and BindingField
                // "TaxProfile". ToList copies the matches, so the collection can be changed inside
                // the loop.
                foreach (var binding in control.DataBindings.Cast<Binding>().Where(p => p.BindingMemberInfo.BindingPath == "Setting").ToList())
                {
                    control.DataBindings.Remove(binding);
                    // The new binding keeps the old property, update mode, null value and format
                    // string, so "N2" formatting and OnValidation updates carry over.
                    control.DataBindings.Add(binding.PropertyName, setting, binding.BindingMemberInfo.BindingField, true, binding.DataSourceUpdateMode, binding.NullValue, binding.FormatString);
                }
                // Recurses because the bound controls sit inside nested panels.
                bindToSetting(control, setting);
            }
        }

        private void resourcesButton_Click(object sender, EventArgs e)
        {
            var form = new ResourceSchedulesForm();
            // ShowDialog blocks until the user closes the form.
            form.ShowDialog();
        }

        private void documentTypesButton_Click(object sender, EventArgs e)
        {
            var form = new DocumentTypesForm();
            form.ShowDialog();
        }

        private void disclaimersButton_Click(object sender, EventArgs e)
        {
            var form = new DisclaimersForm();
            form.ShowDialog();
        }
    }
}
