/*
 * Links a record to one service item and shows or edits that item's details through a binding
 * source. Setting Id loads the item from DataContext, or points the source back at the ServiceItem
 * type when Id is 0. That change raises DataSourceChanged, which updates the note icon, and edits
 * in the bound editors reach OnDataChanged through CurrentItemChanged. The find and add-new
 * buttons open a picker or item form and then assign Id from the chosen or saved item. The toggle
 * button switches between two fixed heights and raises Collapse, and role permissions from
 * Core.AuthenticatedUser decide editing, add-new visibility and whether autocomplete lists are
 * loaded.
 */
using System;
using System.Data.Linq.SqlClient;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using System.Linq.Expressions;
using System.ComponentModel;
using System.Drawing;

namespace MelriVio
{
    public partial class ServiceItemLinkUserControl : DataItemUserControl
    {
        /// <summary>
        /// The collapsed height equals the header panel's 29 pixels, so only the title row stays
        /// visible; the expanded height equals the designer size of 130.
        /// </summary>
        private int collapsedHeight = 29;
        private int expandedHeight = 130;

        /// <summary>
        /// Raised after every toggle, once the new height has been applied.
        /// </summary>
        public event EventHandler Collapse;

        /// <summary>
        /// Load overwrites newPanel.Visible from the role's create permission, so a value set
        /// before Load does not survive it.
        /// </summary>
        public bool ShowAddNew { get { return newPanel.Visible; } 
        set { if (newPanel.Visible != value) { newPanel.Visible = value; } } }

        /// <summary>
        /// Passed unchanged to both the picker and the new-item form.
        /// </summary>
        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int? CustomerId { get; set; }

        /// <summary>
        /// The make list is built once on Load; the model list is rebuilt each time the make box
        /// validates.
        /// </summary>
        AutoCompleteStringCollection makeAutoCompleteCollection;
        AutoCompleteStringCollection modelAutoCompleteCollection;

        public ServiceItemLinkUserControl()
        {
            InitializeComponent();
            // Mono's binding cannot turn the up-down's decimal into the nullable model year itself.
            var modelYearBinding = modelYearNumericUpDown.DataBindings[0];
            // The binding's NullValue is 1900m, the up-down minimum, so the minimum year
            // round-trips as null: 1900m becomes null and 2015m becomes 2015.
            modelYearBinding.Parse += (s, e) => e.Value = Equals(e.Value, modelYearBinding.NullValue) ? null : (int?)Convert.ToInt32(e.Value);
        }

        /// <summary>
        /// Date pickers and the header panels have no ReadOnly property, so they are disabled
        /// instead; the hand cursor marks the item text as clickable only while editable.
        /// </summary>
        protected override void OnReadOnlyChanged()
        {
            newPanel.Enabled = !ReadOnly;
            findPanel.Enabled = !ReadOnly;
            itemTextBox.ReadOnly = ReadOnly;

            inspectionDueDateTimePicker.Enabled = !ReadOnly;
            lastServicedDateTimePicker.Enabled = !ReadOnly;
            plateNumberTextBox.ReadOnly = ReadOnly;
            makeTextBox.ReadOnly = ReadOnly;
            modelTextBox.ReadOnly = ReadOnly;
            counterTextBox.ReadOnly = ReadOnly;
            modelYearNumericUpDown.ReadOnly = ReadOnly;
            serialNumberTextBox.ReadOnly = ReadOnly;
            itemTextBox.Cursor = ReadOnly ? Cursors.Default : Cursors.Hand;
            
            base.OnReadOnlyChanged();
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override MelriVio.Data.IEntity Entity
        {
            get
            {
                return ServiceItem;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public MelriVio.Data.ServiceItem ServiceItem
        {
            // While the source holds the ServiceItem type rather than an instance, the cast fails
            // and this returns null, meaning no item is bound.
            get { return serviceItemBindingSource.DataSource as MelriVio.Data.ServiceItem; }
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            // Falls back to the base Id when nothing is bound.
            get
            {
                if (ServiceItem == null)
                    return base.Id;
                return ServiceItem.Id;
            }
            set
            {
                // Setting the current Id again is a no-op and does not re-query.
                if (value == Id)
                    return;

                // Zero unbinds by restoring the type as data source, which empties the editors;
                // any other value is looked up, and an unknown Id leaves no item bound.
                if (value == 0)
                    serviceItemBindingSource.DataSource = typeof(MelriVio.Data.ServiceItem);
                else
                    serviceItemBindingSource.DataSource = DataContext.ServiceItems.Where(p => p.Id == value).FirstOrDefault();

                // ReadOnly is only ever tightened here: once true it stays true, and it becomes
                // true when the role cannot edit service items.
                ReadOnly = ReadOnly || !Core.AuthenticatedUser.Role.ServiceItemsCanEdit;
            }
        }

        /// <summary>
        /// Clicking the empty link opens the search dialog, but only when editable and no item is
        /// bound yet.
        /// </summary>
        private void itemTextBox_Click(object sender, EventArgs e)
        {
            if (ReadOnly)
                return;

            if (ServiceItem != null)
                return;

            findButton_Click(sender, e);
        }
        

        private void itemTextBox_LinkClick(object sender, EventArgs e)
        {
            if (ServiceItem == null)
                return;

            var form = new ServiceItemForm();
            form.Id = ServiceItem.Id;
            form.Show();

            form.SaveChanges += (a, b) =>
            {
                // Overwrites the cached entity with database values, then re-queries and resets
                // bindings so the editors show what the other form saved.
                DataContext.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, serviceItemBindingSource.DataSource);
                serviceItemBindingSource.DataSource = DataContext.ServiceItems.Where(p => p.Id == form.Id).FirstOrDefault();
                serviceItemBindingSource.ResetBindings(false);
            };
        }

        private void serviceItemBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            OnDataChanged();
        }

        public void RaiseAddNewButtonClick()
        {
            addNewButton_Click(this, new EventArgs());
        }

        private void addNewButton_Click(object sender, EventArgs e)
        {
            var form = new ServiceItemForm();
            form.CustomerId = CustomerId;
            form.Add();
            // Subscribed before ShowDialog so the handler runs while the modal form is open;
            // assigning Id goes through the setter, which loads the new item.
            form.SaveChanges += (s, args) =>
            {
                Id = form.Id;
                serviceItemBindingSource.ResetBindings(false);
            };
            
            form.ShowDialog();
        }

        public void RaiseFindButtonClick()
        {
            findButton_Click(this, new EventArgs());
        }

        private void findButton_Click(object sender, EventArgs e)
        {
            var picker = new ServiceItemPickerForm();
            picker.CustomerId = CustomerId;
            // A cancelled dialog or a selection that is not a ServiceItem leaves the current
            // binding untouched.
            if (picker.ShowDialog() != DialogResult.OK)
                return;

            var serviceItem = picker.SelectedItem as MelriVio.Data.ServiceItem;
            if (serviceItem == null)
                return;
            Id = serviceItem.Id;
            serviceItemBindingSource.ResetBindings(false);
        }

        private void serviceItemBindingSource_DataSourceChanged(object sender, EventArgs e)
        {
            // The base notification runs before the note icon is updated.
            OnDataSourceChanged();

            // The note icon is hidden when no item is bound.
            if (ServiceItem == null)
            {
                notePictureBox.Visible = false;
                return;
            }
            
            // Notes made only of whitespace count as none.
            notePictureBox.Visible = !string.IsNullOrWhiteSpace(ServiceItem.Notes);
        }

        public bool Collapsed { get; set; }

        private void toggleButton_Click(object sender, EventArgs e)
        {
            Collapsed = !Collapsed;
            processToggle();
        }

        /// <summary>
        /// The image changes first, then OnResize applies the height, then Collapse fires so
        /// listeners see the new height.
        /// </summary>
        private void processToggle()
        {
            toggleButton.Image = Collapsed ? MelriVio.Properties.Resources.up_chevron_16x16 : MelriVio.Properties.Resources.down_chevron_16x16;
            OnResize(new EventArgs());
            OnCollapse();
        }

        protected override void OnResize(EventArgs e)
        {
            // Any resize snaps back to one of the two fixed heights, so layout code cannot size
            // this control freely.
            this.Height = Collapsed ? collapsedHeight : expandedHeight;
            base.OnResize(e);
        }

        protected virtual void OnCollapse()
        {
            if (Collapse != null)
                Collapse(this, new EventArgs());
        }

        private void ServiceItemLinkUserControl_Load(object sender, EventArgs e)
        {
            // Skips role and database lookups in the designer.
            if (IsDesignMode)
                return;
            
            newPanel.Visible = Core.AuthenticatedUser.Role.ServiceItemsCanCreate;
            if (Core.AuthenticatedUser.Role.ServiceItemsCanEdit)
                loadMakeAutoComplete();

            itemLabel.Text = EditionWrapper.GetLabel(ValueKind.ServiceItem);
            plateNumberLabel.Text = EditionWrapper.GetLabel(ValueKind.PlateNumber);
            counterLabel.Text = EditionWrapper.GetLabel(ValueKind.Counter);
            serialNumberLabel.Text = EditionWrapper.GetLabel(ValueKind.SerialNumber);

            // OverrideCounter clears the counter's bindings, so this guard avoids indexing an
            // empty collection; otherwise it replaces the designer's N2 format with the edition's
            // counter format.
            if(counterTextBox.DataBindings.Count > 0)
                counterTextBox.DataBindings[0].FormatString = EditionWrapper.GetValue("CounterFormat", Properties.Resources.CounterFormat);
        }

        private void loadMakeAutoComplete()
        {
            // Distinct sorted makes; the query runs when enumerated in the loop below.
            var makes = DataContext.ServiceItems
                .Where(s => s.Make != null)
                .OrderBy(s => s.Make)
                .Select(s => new { Make = s.Make })
                .Distinct();
            makeTextBox.AutoCompleteCustomSource = null;

            makeAutoCompleteCollection = new AutoCompleteStringCollection();
            foreach (var item in makes)
            {
                makeAutoCompleteCollection.Add(item.Make);
            }

            makeTextBox.AutoCompleteCustomSource = makeAutoCompleteCollection;
        }

        private void loadModelAutoComplete()
        {
            modelTextBox.AutoCompleteCustomSource = null;
            // A blank make leaves model autocomplete empty.
            if (string.IsNullOrWhiteSpace(makeTextBox.Text))
                return;

            modelAutoCompleteCollection = new AutoCompleteStringCollection();

            // Only models stored under exactly the typed make are offered.
            var values = DataContext.ServiceItems
                .Where(s => s.Make == makeTextBox.Text && s.Model != null)
                .OrderBy(s => s.Model)
                .Select(s => new { Model = s.Model })
                .Distinct();

            foreach (var item in values)
            {
                modelAutoCompleteCollection.Add(item.Model);
            }

            modelTextBox.AutoCompleteCustomSource = modelAutoCompleteCollection;
        }

        private void makeTextBox_Validated(object sender, EventArgs e)
        {
            if (Core.AuthenticatedUser.Role.ServiceItemsCanEdit)
                loadModelAutoComplete();
        }

        private void notePictureBox_Click(object sender, EventArgs e)
        {
            // Reached only while the icon is visible, which requires non-blank notes on a bound
            // item.
            MessageBox.Show(ServiceItem.Notes, Application.ProductName,
                MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        /// <summary>
        /// Detaches the counter box from the item, so the shown value no longer reads or writes
        /// Counter; it is formatted with the same edition format Load uses.
        /// </summary>
        public void OverrideCounter(int value)
        {
            counterTextBox.DataBindings.Clear();
            counterTextBox.Text = value.ToString(EditionWrapper.GetValue("CounterFormat", Properties.Resources.CounterFormat));
        }
    }
}
