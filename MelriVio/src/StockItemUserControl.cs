/*
 * Edits a single stock item in a WinForms control whose text boxes and combo boxes are bound
 * through stockItemBindingSource to a StockItem from the shared LINQ to SQL DataContext. The item
 * comes either from the Id setter, which loads an existing row, or from Add, which builds a new
 * one and queues it for insert; both first fill the site's sales and stock category lists. When
 * the control loads, it sets up the custom-field labels, the autocomplete lists and a
 * PropertyChanged hook. Handlers that change the item directly then call ResetBindings so the
 * controls show the new values. The validate, delete and save overrides plug into the
 * DataItemUserControl base, and the embedded additional-fees control is saved after the item and
 * shown only for saved items.
 */
namespace MelriVio
{
    using System;
    using System.ComponentModel;
    using System.Data.Linq.SqlClient;
    using System.Linq;
    using System.Windows.Forms;
    using MelriVio.Data;
    using static MelriVio.Core;

    public partial class StockItemUserControl : DataItemUserControl
    {
        /// <summary>
        /// Each text box has its own suggestion list, rebuilt from the database by the matching
        /// load method whenever the control loads.
        /// </summary>
        private AutoCompleteStringCollection locationAutoCompleteCollection;
        private AutoCompleteStringCollection manufacturerAutoCompleteCollection;
        private AutoCompleteStringCollection productSizeAutoCompleteCollection;

        public StockItemUserControl()
        {
            this.InitializeComponent();
        }

        /// <summary>
        /// The designer sets DataSource to the StockItem type, so until Id or Add assigns an item,
        /// the "as" cast yields null rather than an item.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public StockItem StockItem { get { return this.stockItemBindingSource.DataSource as StockItem; } }

        /// <summary>
        /// These attributes stop the designer from writing these run-time-only values into
        /// InitializeComponent and hide them from the property grid.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override IEntity Entity { get { return this.StockItem; } }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override int Id
        {
            // Returns 0 when no item is bound, which is also the Id of a new item that has not
            // been saved yet.
            get
            {
                if (this.StockItem == null)
                    return 0;

                return this.StockItem.Id;
            }

            set
            {
                // Assigning the current Id again does nothing, so nothing is reloaded; for
                // example, setting 0 while no item is bound leaves the control empty.
                if (value != this.Id)
                {
                    // The category lists are limited to active categories of the current site and
                    // are filled before the item, so the combo boxes have their lists when the
                    // item's bindings read SalesCategory and StockCategory.
                    this.salesCategoryBindingSource.DataSource = DataContext.SalesCategories.Where(p => p.SiteId == this.CurrentSiteId && !p.Inactive).OrderBy(p => p.Name);
                    this.stockCategoryBindingSource.DataSource = DataContext.StockCategories.Where(p => p.SiteId == this.CurrentSiteId && !p.Inactive).OrderBy(p => p.FriendlyName);
                    // FirstOrDefault leaves the control with no item if no row has this Id; the
                    // assignment raises DataSourceChanged, which passes the Id on to the fees
                    // control.
                    this.stockItemBindingSource.DataSource = DataContext.StockItems.Where(p => p.Id == value).FirstOrDefault();
                    // Editing is allowed only when the signed-in user's role has StockCanEdit.
                    this.ReadOnly = !AuthenticatedUser.Role.StockCanEdit;
                }
            }
        }

        public override string DisplayText
        {
            get
            {
                StockItem stockItem = this.stockItemBindingSource.DataSource as StockItem;
                // When no item is bound, the base text is used.
                if (stockItem == null)
                    return base.DisplayText;

                return stockItem.DisplayName;
            }
        }

        /// <summary>
        /// An optional supplier that Add preselects as the new item's primary supplier; it is read
        /// only when Add runs.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public int? PrimarySupplierId { get; set; }

        public override void Add()
        {
            this.salesCategoryBindingSource.DataSource = DataContext.SalesCategories.Where(p => p.SiteId == this.CurrentSiteId && !p.Inactive).OrderBy(p => p.Name);
            this.stockCategoryBindingSource.DataSource = DataContext.StockCategories.Where(p => p.SiteId == this.CurrentSiteId && !p.Inactive).OrderBy(p => p.FriendlyName);
            var partSalesCategory = this.CurrentSite.Setting.PartSalesCategory;
            // Looks up the stock category named "General" for the site; if it is missing,
            // StockCategory stays null.
            var generalCategory = DataContext.StockCategories.Where(p => p.SiteId == this.CurrentSiteId && p.Name == "General").FirstOrDefault();
            var stockItem = new StockItem() { SiteId = this.CurrentSite.Id, StockCategory = generalCategory };
            if (this.PrimarySupplierId.HasValue)
                stockItem.Supplier = DataContext.Suppliers.Where(p => p.Id == this.PrimarySupplierId.Value).FirstOrDefault();

            stockItem.SalesCategory = partSalesCategory;
            this.stockItemBindingSource.DataSource = stockItem;

            // Queues the insert on the DataContext; the row is written only when changes are
            // submitted, and until then Id stays 0.
            DataContext.StockItems.InsertOnSubmit(stockItem);
        }

        /// <summary>
        /// Any change to the bound item goes through OnDataChanged, which also updates whether the
        /// fees control is visible.
        /// </summary>
        private void stockItemBindingSource_CurrentItemChanged(object sender, EventArgs e)
        {
            this.OnDataChanged();
        }

        public override void ValidateItem()
        {
            if (this.StockItem == null)
                return;

            // Moving focus makes the control that had it validate, so the combo box bindings,
            // which write back OnValidation, store their value before the checks below read the
            // item.
            this.ActiveControl = this.nameTextBox;

            if (String.IsNullOrWhiteSpace(this.StockItem.Name))
                throw new ValidationException(MelriVio.Properties.Resources.NameCannotBeEmpty);

            if (String.IsNullOrWhiteSpace(this.StockItem.SupplierCodeNumber))
                throw new ValidationException("Supplier Code Number cannot be empty.");

            if (String.IsNullOrWhiteSpace(this.StockItem.InternalCodeNumber))
                throw new ValidationException("Internal Code Number cannot be empty.");

            // Passes if either the SalesCategory reference or SalesCategoryId is set; only both
            // missing fails.
            if (this.StockItem.SalesCategory == null && this.StockItem.SalesCategoryId == 0)
				throw new ValidationException("There must be a sales category.");

			base.ValidateItem();
        }

        /// <summary>
        /// Lets other code open the primary supplier picker as if the button had been clicked.
        /// </summary>
        public void ClickFindPrimarySupplierButton()
        {
            this.findPrimarySupplierButton_Click(this, new EventArgs());
        }

        private void findPrimarySupplierButton_Click(object sender, EventArgs e)
        {
            if (this.StockItem == null)
                return;

            SupplierPickerForm form = new SupplierPickerForm();
            // Cancelling the picker or choosing nothing leaves the current supplier unchanged.
            if (form.ShowDialog() != DialogResult.OK)
                return;

            Supplier supplier = form.SelectedItem as Supplier;
            if (supplier == null)
                return;

			// The supplier is looked up again by Id in this control's DataContext, and that
			// instance is what gets assigned, not the picker's object.
			this.StockItem.Supplier = DataContext.Suppliers.Where(p => p.Id == supplier.Id).FirstOrDefault();

            // Passing false refreshes only the values; the binding schema is left as it is.
            this.stockItemBindingSource.ResetBindings(false);
            // Mono's nested Supplier.Name binding does not follow a new supplier.
            this.primarySupplierTextBox.Text = supplier.Name;
        }

        private void findSecondarySupplierButton_Click(object sender, EventArgs e)
        {
            if (this.StockItem == null)
                return;

            SupplierPickerForm form = new SupplierPickerForm();
            if (form.ShowDialog() != DialogResult.OK)
                return;

            Supplier supplier = form.SelectedItem as Supplier;
            if (supplier == null)
                return;

            // Same pattern as the primary picker, but writes Supplier1, which the secondary text
            // box shows through Supplier1.Name.
            this.StockItem.Supplier1 = DataContext.Suppliers.Where(p => p.Id == supplier.Id).FirstOrDefault();

            this.stockItemBindingSource.ResetBindings(false);
            // Mono's nested Supplier.Name binding does not follow a new supplier.
            this.secondarySupplierTextBox.Text = supplier.Name;
        }

        /// <summary>
        /// Opens the bound primary supplier in its own non-modal form; this needs both the loaded
        /// Supplier and PrimarySupplierId.
        /// </summary>
        private void primarySupplierTextBox_Click(object sender, EventArgs e)
        {
            if (this.StockItem == null)
                return;

            if (this.StockItem.Supplier == null)
                return;

            if (!this.StockItem.PrimarySupplierId.HasValue)
                return;

            new SupplierForm() { Id = this.StockItem.PrimarySupplierId.Value }.Show();
        }

        /// <summary>
        /// Like the primary case, this needs both Supplier1 and SecondarySupplierId before it opens
        /// the supplier form.
        /// </summary>
        private void secondarySupplierTextBox_Click(object sender, EventArgs e)
        {
            if (this.StockItem == null)
                return;

            if (this.StockItem.Supplier1 == null)
                return;

            if (!this.StockItem.SecondarySupplierId.HasValue)
                return;

            new SupplierForm() { Id = this.StockItem.SecondarySupplierId.Value }.Show();
        }

        private void StockItemUserControl_Load(object sender, EventArgs e)
        {
            // In the designer there is no DataContext to query, so all set-up below is skipped.
            if (this.IsDesignMode)
                return;

            // "StockItems" is the key used to load this entity's custom field names, which
            // DisplayCustomFields then reads.
            this.LoadCustomFieldNames("StockItems");
            this.DisplayCustomFields();

            this.loadLocationAutoComplete();
            this.loadManufacturerAutoComplete();
            this.loadProductSizeAutoComplete();
            
            this.ActiveControl = this.nameTextBox;
            // Mono fills the category lists only now, after the bindings chose their items.
            this.stockItemBindingSource.ResetBindings(false);

            // StockItem is dereferenced here, so an item must already be bound by Id or Add before
            // the control loads in editable mode.
            if (!this.ReadOnly)
                this.StockItem.PropertyChanged += StockItem_PropertyChanged;
        }

        private void StockItem_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // The property name is matched without regard to case.
            if (e.PropertyName.Equals("SalesCategory", StringComparison.OrdinalIgnoreCase))
            {
                if (this.StockItem == null)
                    return;

                // The combo box uses this binding source as its list, so choosing a category moves
                // Current to it; this handler reads the margin from that category.
                var salesCategory = this.salesCategoryBindingSource.Current as SalesCategory;
                if (salesCategory == null)
                    return;

                // Copies the category margin into price 1 only; for example, a margin of 25
                // becomes SellingPrice1Margin 25, which the N2 binding shows as "25.00".
                this.StockItem.SellingPrice1Margin = (decimal)salesCategory.Margin;
                this.stockItemBindingSource.ResetBindings(false);
            }
        }

        protected override void DisplayCustomFields()
        {
            // Without custom field definitions, the whole panel is hidden.
            if (this.CustomFields == null)
            {
                this.customFieldsPanel.Visible = false;
                return;
            }

            this.customFieldsPanel.Visible = true;

            // A label changes only when its field has a name, for example "Colour" becomes
            // "Colour:"; unnamed fields keep the designer text but are hidden below.
            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField1))
                this.customField1Label.Text = String.Concat(this.CustomFields.CustomField1, ':');

            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField2))
                this.customField2Label.Text = String.Concat(this.CustomFields.CustomField2, ':');

            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField3))
                this.customField3Label.Text = String.Concat(this.CustomFields.CustomField3, ':');

            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField4))
                this.customField4Label.Text = String.Concat(this.CustomFields.CustomField4, ':');

            if (!String.IsNullOrWhiteSpace(this.CustomFields.CustomField5))
                this.customField5Label.Text = String.Concat(this.CustomFields.CustomField5, ':');

            this.customField1Label.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField1);
            this.customField1TextBox.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField1);

            this.customField2Label.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField2);
            this.customField2TextBox.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField2);

            this.customField3Label.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField3);
            this.customField3TextBox.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField3);

            this.customField4Label.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField4);
            this.customField4TextBox.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField4);

            this.customField5Label.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField5);
            this.customField5TextBox.Visible = !String.IsNullOrWhiteSpace(this.CustomFields.CustomField5);
        }

        /// <summary>
        /// Runs each time a non-null item is bound; the fees control then loads the fees for the
        /// item's Id, and its changes raise this control's DataChanged.
        /// </summary>
        private void stockItemBindingSource_DataSourceChanged(object sender, EventArgs e)
        {
            if (this.StockItem == null)
                return;

            this.stockItemAdditionalFeesUserControl1.Id = this.StockItem.Id;
            this.stockItemAdditionalFeesUserControl1.DataChanged += delegate(Object s, EventArgs args)
            {
                this.OnDataChanged();
            };
        }       
 
        /// <summary>
        /// The non-short-circuit | checks both, so pending changes in either the item or its fees
        /// count as updates.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        public override bool DataContextHasUpdates { get { return base.DataContextHasUpdates | stockItemAdditionalFeesUserControl1.DataContextHasUpdates; } }

        protected override void OnBeforeSaveChanges(CancelEventArgs e)
        {
            // Moving focus to the name box makes the control being edited validate and store its
            // value before the base save runs.
            this.ActiveControl = this.nameTextBox;
            base.OnBeforeSaveChanges(e);
        }

        protected override void OnAfterSaveChanges()
        {
            // The fee changes are saved in this after-save hook, once the item's own changes have
            // been saved.
            this.stockItemAdditionalFeesUserControl1.Save();
            // Mono's bindings do not follow the item's PropertyChanged, so a new item's Id is read back here.
            this.idTextBox.DataBindings["Text"].ReadValue();

            base.OnAfterSaveChanges();
        }

        protected override void OnDataChanged()
        {
            if (this.StockItem != null)
            {
                // The fees control is shown only for an item saved to the database (Id > 0) and
                // only when the current site defines additional fees; a new item with Id 0 hides
                // it.
                this.stockItemAdditionalFeesUserControl1.Visible = this.StockItem.Id > 0 && this.CurrentSite.AdditionalFees.Count > 0;
            }

            base.OnDataChanged();
        }

        private void loadLocationAutoComplete()
        {
            // Suggestions come from every stock item with a non-null location, with no filter on
            // site, and are de-duplicated before they are added.
            var locations = from s in DataContext.StockItems
                            where s.Location != null
                            orderby s.Location
                            select new { Location = s.Location };

            // The text box is detached from its suggestion source while a new collection is built,
            // then given the new collection.
            this.locationTextBox.AutoCompleteCustomSource = null;
            this.locationAutoCompleteCollection = new AutoCompleteStringCollection();
            foreach (var location in locations.Distinct())
                this.locationAutoCompleteCollection.Add(location.Location);

            this.locationTextBox.AutoCompleteCustomSource = this.locationAutoCompleteCollection;
        }

        private void loadManufacturerAutoComplete()
        {
            // Same query shape as the location list, applied to the Manufacturer column.
            var manufacturers = from s in DataContext.StockItems
                                where s.Manufacturer != null
                                orderby s.Manufacturer
                                select new { Manufacturer = s.Manufacturer };

            this.manufacturerTextBox.AutoCompleteCustomSource = null;
            this.manufacturerAutoCompleteCollection = new AutoCompleteStringCollection();
            foreach (var manufacturer in manufacturers.Distinct())
                this.manufacturerAutoCompleteCollection.Add(manufacturer.Manufacturer);

            this.manufacturerTextBox.AutoCompleteCustomSource = this.manufacturerAutoCompleteCollection;
        }

        private void loadProductSizeAutoComplete()
        {
            // Same query shape as the location list, applied to the ProductSize column.
            var productSizes = from s in DataContext.StockItems
                               where s.ProductSize != null
                               orderby s.ProductSize
                               select new { ProductSize = s.ProductSize };

            this.productSizeTextBox.AutoCompleteCustomSource = null;
            this.productSizeAutoCompleteCollection = new AutoCompleteStringCollection();
            foreach (var productSize in productSizes.Distinct())
                this.productSizeAutoCompleteCollection.Add(productSize.ProductSize);

            this.productSizeTextBox.AutoCompleteCustomSource = this.productSizeAutoCompleteCollection;
        }

        protected override void ValidateDelete()
        {
            // An unsaved item has nothing that refers to it, so it returns before both these
            // checks and the base checks.
            if (this.StockItem.Id == 0)
                return;

            // Deletion is refused while any order detail or additional fee still refers to the
            // item; the message names the item by DisplayName.
            if (this.StockItem.OrderDetailStockItems.Count > 0)
                throw new ValidationException(
                    String.Format("'{0}' is used by one or more orders and cannot be deleted.",
                    this.StockItem.DisplayName));

            if (this.StockItem.StockItemAdditionalFees.Count > 0)
                throw new ValidationException(
                    String.Format("'{0}' has additional fees and cannot be deleted.",
                    this.StockItem.DisplayName));

            base.ValidateDelete();
        }

        protected override void DeleteEntity()
        {
            // Marks the item for deletion on the DataContext before the base step runs.
            DataContext.StockItems.DeleteOnSubmit(this.StockItem);
            base.DeleteEntity();
        }

        private void supplierCodeNumberTextBox_Validated(object sender, EventArgs e)
        {
            // Fills the internal code from the supplier code only when the supplier code is set
            // and the internal code is still blank; for example, "AB-12" is copied when the
            // internal code is empty, and an existing internal code is kept.
            if (String.IsNullOrWhiteSpace(this.StockItem.SupplierCodeNumber))
                return;

            if (!String.IsNullOrWhiteSpace(this.StockItem.InternalCodeNumber))
                return;

            this.StockItem.InternalCodeNumber = this.StockItem.SupplierCodeNumber;
            // Mono's binding source does not pass the item's change on to the text boxes.
            this.stockItemBindingSource.ResetBindings(false);
        }

        /// <summary>
        /// The supplier text boxes stay read-only, as the designer sets them, and are filled through
        /// the pickers; typing in them would rename the bound supplier.
        /// </summary>
        protected override void OnReadOnlyChanged()
        {
            // Text boxes use ReadOnly, while the combo box, check box and buttons use Enabled
            // instead, since these control types have no ReadOnly property.
            this.nameTextBox.ReadOnly = this.ReadOnly;
            this.supplierCodeNumberTextBox.ReadOnly = this.ReadOnly;
            this.internalCodeNumberTextBox.ReadOnly = this.ReadOnly;
            this.locationTextBox.ReadOnly = this.ReadOnly;
            this.productSizeTextBox.ReadOnly = this.ReadOnly;
            this.manufacturerTextBox.ReadOnly = this.ReadOnly;
            this.primarySupplierTextBox.ReadOnly = true;
            this.findPrimarySupplierButton.Enabled = !this.ReadOnly;
            this.secondarySupplierTextBox.ReadOnly = true;
            this.findSecondarySupplierButton.Enabled = !this.ReadOnly;
            this.salesCategoryIdComboBox.Enabled = !this.ReadOnly;
            this.ourCostTextBox.ReadOnly = this.ReadOnly;
            this.sellingPrice1TextBox.ReadOnly = this.ReadOnly;
            this.markup1TextBox.ReadOnly = this.ReadOnly;
            this.margin1TextBox.ReadOnly = this.ReadOnly;
            this.sellingPrice2TextBox.ReadOnly = this.ReadOnly;
            this.markup2TextBox.ReadOnly = this.ReadOnly;
            this.margin2TextBox.ReadOnly = this.ReadOnly;
            this.sellingPrice3TextBox.ReadOnly = this.ReadOnly;
            this.markup3TextBox.ReadOnly = this.ReadOnly;
            this.margin3TextBox.ReadOnly = this.ReadOnly;
            this.sellingPrice4TextBox.ReadOnly = this.ReadOnly;
            this.markup4TextBox.ReadOnly = this.ReadOnly;
            this.margin4TextBox.ReadOnly = this.ReadOnly;
            this.notesTextBox.ReadOnly = this.ReadOnly;
            this.inactiveCheckBox.Enabled = !this.ReadOnly;
            this.customField1TextBox.ReadOnly = this.ReadOnly;
            this.customField2TextBox.ReadOnly = this.ReadOnly;
            this.customField3TextBox.ReadOnly = this.ReadOnly;
            this.customField4TextBox.ReadOnly = this.ReadOnly;
            this.customField5TextBox.ReadOnly = this.ReadOnly;

            base.OnReadOnlyChanged();
        }
    }
}
