/*
 * Edits one OtherItem record in a WinForms control whose controls all bind through
 * otherItemBindingSource to an entity loaded from or queued in DataContext. Setting Id loads an
 * existing item, and Add creates a new one; both refill the sales category list first, so the
 * combo box can match the item's category. The supplier is picked in a dialog and reloaded by Id
 * into the same context, while validation, deletion and read-only state extend the base control's
 * overrides. On Load, custom field names are fetched and then decide which of the five custom
 * field rows are shown.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Linq;
using MelriVio.Data;
using System.ComponentModel;


namespace MelriVio
{
  /// <summary>
  /// Holds no state beyond its controls and SupplierId; the item being edited lives only in
  /// otherItemBindingSource.DataSource.
  /// </summary>
  public class OtherItemUserControl : DataItemUserControl
  {
    public OtherItemUserControl()
    {
      // The item binding source starts with typeof(OtherItem) as its DataSource, so no entity is
      // bound until Id or Add sets one.
      InitializeComponent();
    }

    // ****************************************
    // PUBLIC
    //

    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    [Browsable(false)]
    public OtherItem OtherItem
    {
      get
      {
        // The as cast gives null while DataSource is still the type placeholder or a lookup found
        // no row.
        return otherItemBindingSource.DataSource as OtherItem;
      }
    }

    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    [Browsable(false)]
    public override IEntity Entity
    {
      get
      {
        // Returns the same object as OtherItem, so it is null whenever nothing is bound.
        return this.OtherItem;
      }
    }

    [Browsable(false)]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    public override int Id
    {
      get
      {
        // An empty control reports 0, so assigning 0 to an empty control matches the current Id
        // and the setter does nothing.
        if (this.OtherItem == null)
        {
          return 0;
        }
        else
        {
          return this.OtherItem.Id;
        }
      }
      set
      {
        // Reloading only on a changed Id keeps unsaved edits when the same Id is assigned again.
        if (value != this.Id)
        {
          // The category list is reloaded before the item is bound, so the combo box's
          // SelectedItem binding can find the item's SalesCategory; only active categories of the
          // current site are listed, so an item whose category is inactive shows no match.
          this.salesCategoryBindingSource.DataSource = DataContext.SalesCategories.Where(p => p.Site == CurrentSite && !p.Inactive).OrderBy(p => p.Name);
          // FirstOrDefault leaves the source null when no row has this Id; OtherItem, Id and
          // DisplayText then fall back to their empty forms.
          this.otherItemBindingSource.DataSource = DataContext.OtherItems.Where(p => p.Id == value).FirstOrDefault();
          // Read-only is set after binding so OnReadOnlyChanged applies to the controls of the
          // loaded item.
          this.ReadOnly = !Core.AuthenticatedUser.Role.OtherItemsCanEdit;
        }
      }
    }

    /// <summary>
    /// Read only by Add; set it before Add so the new item starts with that supplier.
    /// </summary>
    [Browsable(false)]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    public int? SupplierId { get; set; }

    public override string DisplayText
    {
      get
      {
        // Falls back to the base text when no item is bound, e.g. before Id or Add.
        OtherItem otherItem = this.otherItemBindingSource.DataSource as OtherItem;

        if (otherItem == null)
        {
          return base.DisplayText; 
        }

        return otherItem.Name;
      }
    }

    public override void Add()
    {
      // Same active, current-site category query as the Id setter, loaded before the new item is
      // bound.
      this.salesCategoryBindingSource.DataSource = DataContext.SalesCategories.Where(p => p.Site == CurrentSite && !p.Inactive).OrderBy(p => p.Name);

      OtherItem otherItem = new OtherItem();

      // The new item takes the site from CurrentSite; its category comes from the site's default
      // fee category setting below.
      otherItem.SiteId = this.CurrentSite.Id;

      if (this.SupplierId != null)
      {
        // The supplier is fetched through DataContext rather than reused from elsewhere, so the
        // entity belongs to the same context that will submit the item.
        otherItem.Supplier = DataContext.Suppliers
          .Where(p => p.Id == this.SupplierId.Value)
          .FirstOrDefault();
      }

      // FirstOrDefault gives a null category when the site's default fee category id matches no
      // row.
      otherItem.SalesCategory = DataContext.SalesCategories.Where(p => p.Id == this.CurrentSite.Setting.DefaultFeeSalesCategoryId).FirstOrDefault();

      this.otherItemBindingSource.DataSource = otherItem;

      // The new item is queued for insert at once, so it is written on the next SubmitChanges
      // unless the context is discarded first.
      DataContext.OtherItems.InsertOnSubmit(otherItem);
    }

    // ****************************************
    // PRIVATE
    //

    private void otherItemBindingSource_CurrentItemChanged(object sender, EventArgs e)
    {
      // CurrentItemChanged fires when the bound item is replaced and, for a notifying entity, when
      // a bound property changes, so edits reach OnDataChanged.
      this.OnDataChanged();
    }

    public override void ValidateItem()
    {
      // With nothing bound there is nothing to check, and the base validation is skipped too.
      if (this.OtherItem == null) return;

      if (string.IsNullOrWhiteSpace(this.OtherItem.Name))
      {
        // A name of only spaces, such as "   ", fails here before any base validation runs.
        throw new ValidationException(Properties.Resources.NameCannotBeEmpty);
      }

      base.ValidateItem();
    }

    /// <summary>
    /// Lets a caller open the supplier picker as if the find button had been clicked.
    /// </summary>
    public void ClickFindSupplierButton()
    {
      // The handler ignores its sender, so passing this behaves like a real click, including the
      // early return when no item is bound.
      this.findPrimarySupplierButton_Click(this, new EventArgs());
    }

    private void findPrimarySupplierButton_Click(object sender, EventArgs e)
    {
      if (this.OtherItem == null) return;

      SupplierPickerForm form = new SupplierPickerForm();

      // Cancelling the dialog leaves the current supplier unchanged.
      if (form.ShowDialog() != DialogResult.OK) return;

      Supplier supplier = form.SelectedItem as Supplier;

      // A selection that is not a Supplier is ignored, with no change made.
      if (supplier == null) return;

      // The picked supplier is reloaded by Id into this DataContext; assigning the picker's own
      // instance could attach an entity from another context.
      this.OtherItem.Supplier = DataContext.Suppliers.Where(p => p.Id == supplier.Id).FirstOrDefault();

      // ResetBindings refreshes the supplier name text box, whose binding to Supplier.Name has no
      // update-on-change mode.
      this.otherItemBindingSource.ResetBindings(false);
      // Mono's nested Supplier.Name binding does not follow a new supplier.
      this.primarySupplierTextBox.Text = supplier.Name;
    }

    private void findSecondarySupplierButton_Click(object sender, EventArgs e)
    {
      if (this.OtherItem == null) return;

      SupplierPickerForm form = new SupplierPickerForm();

      if (form.ShowDialog() != DialogResult.OK) return;

      Supplier supplier = form.SelectedItem as Supplier;

      if (supplier == null) return;

      // This handler also sets Supplier, the same property the primary button sets; no field of
      // its own is bound here.
      this.OtherItem.Supplier = DataContext.Suppliers.Where(p => p.Id == supplier.Id).FirstOrDefault();

      this.otherItemBindingSource.ResetBindings(false);
      // Mono's nested Supplier.Name binding does not follow a new supplier.
      this.primarySupplierTextBox.Text = supplier.Name;
    }

    private void primarySupplierTextBox_Click(object sender, EventArgs e)
    {
      // Clicking the supplier name opens that supplier's own form, but only when an item with a
      // saved supplier link is bound.
      if (this.OtherItem == null) return;
      if (this.OtherItem.Supplier == null) return;
      // Both the navigation and the foreign key are checked, since a supplier just assigned may
      // not have its SupplierId filled in yet.
      if (this.OtherItem.SupplierId == null) return;

      SupplierForm form = new SupplierForm();

      // The form gets its Id before Show, and Show is modeless, so this editor stays usable beside
      // it.
      form.Id = this.OtherItem.SupplierId.Value;

      form.Show();
    }

    private void OtherItemUserControl_Load(object sender, EventArgs e)
    {
      // Skipped in the designer, where no data context or site is available for loading custom
      // field names.
      if (this.IsDesignMode) return;

      // The "OtherItems" key selects this table's names; DisplayCustomFields reads CustomFields,
      // so it must run after this call.
      this.LoadCustomFieldNames("OtherItems");

      this.DisplayCustomFields();

      // Focus starts on the name field.
      this.ActiveControl = this.nameTextBox;
      // Mono fills the category list only now, after the binding chose its item.
      this.otherItemBindingSource.ResetBindings(false);
    }

    /// <summary>
    /// Labels keep their designer text when a name is blank, but such fields are hidden below, so
    /// the text is never seen.
    /// </summary>
    protected override void DisplayCustomFields()
    {
      // No custom field names for this table hides the whole panel.
      if (CustomFields == null)
      {
        customFieldsPanel.Visible = false;
        return;
      }

      customFieldsPanel.Visible = true;

      if (!String.IsNullOrWhiteSpace(CustomFields.CustomField1))
        customField1Label.Text = CustomFields.CustomField1 + ':';

      if (!String.IsNullOrWhiteSpace(CustomFields.CustomField2))
        customField2Label.Text = CustomFields.CustomField2 + ':';

      if (!String.IsNullOrWhiteSpace(CustomFields.CustomField3))
        customField3Label.Text = CustomFields.CustomField3 + ':';

      if (!String.IsNullOrWhiteSpace(CustomFields.CustomField4))
        customField4Label.Text = CustomFields.CustomField4 + ':';

      if (!String.IsNullOrWhiteSpace(CustomFields.CustomField5))
        customField5Label.Text = CustomFields.CustomField5 + ':';

      // Each label and text box pair is shown only when its name is non-blank. Rows keep their
      // fixed designer positions, so with names for fields 1 and 3 only, the row for field 2 is
      // left empty.
      this.customField1Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField1);
      this.customField1TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField1);

      this.customField2Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField2);
      this.customField2TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField2);

      this.customField3Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField3);
      this.customField3TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField3);

      this.customField4Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField4);
      this.customField4TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField4);

      this.customField5Label.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField5);
      this.customField5TextBox.Visible = !String.IsNullOrWhiteSpace(CustomFields.CustomField5);
    }

    protected override void ValidateDelete()
    {
      // A new, unsaved item (Id 0) has no order rows, so the usage check is skipped.
      if (this.OtherItem.Id == 0) return;

      // Any order detail that references the item blocks deletion; e.g. one order line using it is
      // enough.
      if (this.OtherItem.OrderDetailOtherItems.Count != 0)
      {
        throw new ValidationException(String.Format("'{0}' is used by one or more orders and cannot be deleted.", this.OtherItem.Name));
      }

      // Base checks run only after the order usage check passes.
      base.ValidateDelete();
    }

    protected override void DeleteEntity()
    {
      // DeleteOnSubmit runs before the base call so the removal is queued when the base class acts
      // on the delete.
      DataContext.OtherItems.DeleteOnSubmit(this.OtherItem);

      base.DeleteEntity();
    }

    protected override void OnReadOnlyChanged()
    {
      // Supplier text box and Id box stay read-only by design; the supplier is changed only
      // through the find button, so disabling that button is what locks it.
      this.nameTextBox.ReadOnly = this.ReadOnly;

      this.primarySupplierTextBox.ReadOnly = true;
      this.findPrimarySupplierButton.Enabled = !this.ReadOnly;

      // ComboBox and CheckBox have no ReadOnly property, so they are disabled instead.
      this.salesCategoryIdComboBox.Enabled = !this.ReadOnly;
      this.ourCostTextBox.ReadOnly = this.ReadOnly;
      this.sellingPrice1TextBox.ReadOnly = this.ReadOnly;
      this.markupTextBox.ReadOnly = this.ReadOnly;
      this.marginTextBox.ReadOnly = this.ReadOnly;
      this.inactiveCheckBox.Enabled = !this.ReadOnly;
      this.customField1TextBox.ReadOnly = this.ReadOnly;
      this.customField2TextBox.ReadOnly = this.ReadOnly;
      this.customField3TextBox.ReadOnly = this.ReadOnly;
      this.customField4TextBox.ReadOnly = this.ReadOnly;
      this.customField5TextBox.ReadOnly = this.ReadOnly;

      // Base handling runs after this control's fields are set.
      base.OnReadOnlyChanged();
    }

    protected override void Dispose(bool disposing)
    {
      // Disposes the container that owns the two binding sources, and then the base control.
      if (disposing && (components != null))
      {
        components.Dispose();
      }
      base.Dispose(disposing);
    }

    #region Windows Form Designer generated code
    /// <summary>
    /// Text and check box bindings use OnPropertyChanged, so each edit writes into the entity at
    /// once. The category combo box uses OnValidation, so the category changes only when focus
    /// leaves it. Money and percent boxes format with N2, as in 12.50. The supplier and Id boxes
    /// bind with the default update mode and are read-only.
    /// </summary>
    private void InitializeComponent()
    {
      this.components = new System.ComponentModel.Container();
      System.Windows.Forms.Label inactiveLabel;
      System.Windows.Forms.Label idLabel;
      System.Windows.Forms.Label primarySupplierIdLabel;
      System.Windows.Forms.Label nameLabel;
      System.Windows.Forms.Label ourCostLabel;
      System.Windows.Forms.Label sellingPrice1Label;
      System.Windows.Forms.Label salesCategoryIdLabel;
      System.Windows.Forms.Label label3;
      System.Windows.Forms.Label label2;
      this.customField1Label = new System.Windows.Forms.Label();
      this.customField2Label = new System.Windows.Forms.Label();
      this.customField3Label = new System.Windows.Forms.Label();
      this.customField4Label = new System.Windows.Forms.Label();
      this.customField5Label = new System.Windows.Forms.Label();
      this.otherItemBindingSource = new System.Windows.Forms.BindingSource(this.components);
      this.panel1 = new System.Windows.Forms.Panel();
      this.customFieldsPanel = new System.Windows.Forms.Panel();
      this.customField5TextBox = new System.Windows.Forms.TextBox();
      this.customField1TextBox = new System.Windows.Forms.TextBox();
      this.customField4TextBox = new System.Windows.Forms.TextBox();
      this.customField2TextBox = new System.Windows.Forms.TextBox();
      this.customField3TextBox = new System.Windows.Forms.TextBox();
      this.dottedLine1 = new MelriVio.DottedLine();
      this.panel5 = new System.Windows.Forms.Panel();
      this.marginTextBox = new System.Windows.Forms.TextBox();
      this.salesCategoryIdComboBox = new System.Windows.Forms.ComboBox();
      this.salesCategoryBindingSource = new System.Windows.Forms.BindingSource(this.components);
      this.markupTextBox = new System.Windows.Forms.TextBox();
      this.ourCostTextBox = new System.Windows.Forms.TextBox();
      this.sellingPrice1TextBox = new System.Windows.Forms.TextBox();
      this.panel6 = new System.Windows.Forms.Panel();
      this.inactiveCheckBox = new System.Windows.Forms.CheckBox();
      this.findPrimarySupplierButton = new System.Windows.Forms.Button();
      this.primarySupplierTextBox = new MelriVio.LinkTextBox();
      this.panel3 = new System.Windows.Forms.Panel();
      this.idTextBox = new System.Windows.Forms.TextBox();
      this.nameTextBox = new System.Windows.Forms.TextBox();
      this.panel2 = new System.Windows.Forms.Panel();
      this.notesTextBox = new System.Windows.Forms.TextBox();
      this.panel4 = new System.Windows.Forms.Panel();
      this.dottedLabel1 = new MelriVio.DottedLabel();
      this.nHunspellTextBoxExtender1 = new NHunspellExtender.NHunspellTextBoxExtender();
      inactiveLabel = new System.Windows.Forms.Label();
      idLabel = new System.Windows.Forms.Label();
      primarySupplierIdLabel = new System.Windows.Forms.Label();
      nameLabel = new System.Windows.Forms.Label();
      ourCostLabel = new System.Windows.Forms.Label();
      sellingPrice1Label = new System.Windows.Forms.Label();
      salesCategoryIdLabel = new System.Windows.Forms.Label();
      label3 = new System.Windows.Forms.Label();
      label2 = new System.Windows.Forms.Label();
      ((System.ComponentModel.ISupportInitialize)(this.otherItemBindingSource)).BeginInit();
      this.panel1.SuspendLayout();
      this.customFieldsPanel.SuspendLayout();
      this.panel5.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.salesCategoryBindingSource)).BeginInit();
      this.panel6.SuspendLayout();
      this.panel3.SuspendLayout();
      this.panel2.SuspendLayout();
      ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).BeginInit();
      this.SuspendLayout();
      // 
      // inactiveLabel
      // 
      inactiveLabel.AutoSize = true;
      inactiveLabel.Location = new System.Drawing.Point(3, 9);
      inactiveLabel.Name = "inactiveLabel";
      inactiveLabel.Size = new System.Drawing.Size(49, 13);
      inactiveLabel.TabIndex = 0;
      inactiveLabel.Text = "Inactive:";
      // 
      // idLabel
      // 
      idLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
      idLabel.AutoSize = true;
      idLabel.Location = new System.Drawing.Point(314, 6);
      idLabel.Name = "idLabel";
      idLabel.Size = new System.Drawing.Size(20, 13);
      idLabel.TabIndex = 2;
      idLabel.Text = "Id:";
      // 
      // primarySupplierIdLabel
      // 
      primarySupplierIdLabel.AutoSize = true;
      primarySupplierIdLabel.Location = new System.Drawing.Point(3, 33);
      primarySupplierIdLabel.Name = "primarySupplierIdLabel";
      primarySupplierIdLabel.Size = new System.Drawing.Size(53, 13);
      primarySupplierIdLabel.TabIndex = 4;
      primarySupplierIdLabel.Text = "Supplier:";
      // 
      // nameLabel
      // 
      nameLabel.AutoSize = true;
      nameLabel.Location = new System.Drawing.Point(3, 6);
      nameLabel.Name = "nameLabel";
      nameLabel.Size = new System.Drawing.Size(39, 13);
      nameLabel.TabIndex = 0;
      nameLabel.Text = "Name:";
      // 
      // ourCostLabel
      // 
      ourCostLabel.AutoSize = true;
      ourCostLabel.Location = new System.Drawing.Point(3, 36);
      ourCostLabel.Name = "ourCostLabel";
      ourCostLabel.Size = new System.Drawing.Size(56, 13);
      ourCostLabel.TabIndex = 2;
      ourCostLabel.Text = "Our Cost:";
      // 
      // sellingPrice1Label
      // 
      sellingPrice1Label.AutoSize = true;
      sellingPrice1Label.Location = new System.Drawing.Point(3, 63);
      sellingPrice1Label.Name = "sellingPrice1Label";
      sellingPrice1Label.Size = new System.Drawing.Size(81, 13);
      sellingPrice1Label.TabIndex = 6;
      sellingPrice1Label.Text = "Selling Price 1:";
      // 
      // salesCategoryIdLabel
      // 
      salesCategoryIdLabel.AutoSize = true;
      salesCategoryIdLabel.Location = new System.Drawing.Point(3, 9);
      salesCategoryIdLabel.Name = "salesCategoryIdLabel";
      salesCategoryIdLabel.Size = new System.Drawing.Size(85, 13);
      salesCategoryIdLabel.TabIndex = 0;
      salesCategoryIdLabel.Text = "Sales Category:";
      // 
      // label3
      // 
      label3.AutoSize = true;
      label3.Location = new System.Drawing.Point(256, 36);
      label3.Name = "label3";
      label3.Size = new System.Drawing.Size(53, 13);
      label3.TabIndex = 5;
      label3.Text = "Margin%";
      // 
      // label2
      // 
      label2.AutoSize = true;
      label2.Location = new System.Drawing.Point(194, 36);
      label2.Name = "label2";
      label2.Size = new System.Drawing.Size(56, 13);
      label2.TabIndex = 4;
      label2.Text = "Markup%";
      // 
      // customField1Label
      // 
      this.customField1Label.AutoSize = true;
      this.customField1Label.Location = new System.Drawing.Point(3, 6);
      this.customField1Label.Name = "customField1Label";
      this.customField1Label.Size = new System.Drawing.Size(86, 13);
      this.customField1Label.TabIndex = 0;
      this.customField1Label.Text = "Custom Field 1:";
      // 
      // customField2Label
      // 
      this.customField2Label.AutoSize = true;
      this.customField2Label.Location = new System.Drawing.Point(3, 32);
      this.customField2Label.Name = "customField2Label";
      this.customField2Label.Size = new System.Drawing.Size(86, 13);
      this.customField2Label.TabIndex = 2;
      this.customField2Label.Text = "Custom Field 2:";
      // 
      // customField3Label
      // 
      this.customField3Label.AutoSize = true;
      this.customField3Label.Location = new System.Drawing.Point(3, 58);
      this.customField3Label.Name = "customField3Label";
      this.customField3Label.Size = new System.Drawing.Size(86, 13);
      this.customField3Label.TabIndex = 4;
      this.customField3Label.Text = "Custom Field 3:";
      // 
      // customField4Label
      // 
      this.customField4Label.AutoSize = true;
      this.customField4Label.Location = new System.Drawing.Point(3, 84);
      this.customField4Label.Name = "customField4Label";
      this.customField4Label.Size = new System.Drawing.Size(86, 13);
      this.customField4Label.TabIndex = 6;
      this.customField4Label.Text = "Custom Field 4:";
      // 
      // customField5Label
      // 
      this.customField5Label.AutoSize = true;
      this.customField5Label.Location = new System.Drawing.Point(3, 110);
      this.customField5Label.Name = "customField5Label";
      this.customField5Label.Size = new System.Drawing.Size(86, 13);
      this.customField5Label.TabIndex = 8;
      this.customField5Label.Text = "Custom Field 5:";
      // 
      // otherItemBindingSource
      // 
      this.otherItemBindingSource.DataSource = typeof(MelriVio.Data.OtherItem);
      this.otherItemBindingSource.CurrentItemChanged += new System.EventHandler(this.otherItemBindingSource_CurrentItemChanged);
      // 
      // panel1
      // 
      this.panel1.Controls.Add(this.customFieldsPanel);
      this.panel1.Controls.Add(this.dottedLine1);
      this.panel1.Controls.Add(this.panel5);
      this.panel1.Dock = System.Windows.Forms.DockStyle.Right;
      this.panel1.Location = new System.Drawing.Point(423, 10);
      this.panel1.Name = "panel1";
      this.panel1.Size = new System.Drawing.Size(312, 282);
      this.panel1.TabIndex = 3;
      // 
      // customFieldsPanel
      // 
      this.customFieldsPanel.AutoScroll = true;
      this.customFieldsPanel.Controls.Add(this.customField5Label);
      this.customFieldsPanel.Controls.Add(this.customField2Label);
      this.customFieldsPanel.Controls.Add(this.customField5TextBox);
      this.customFieldsPanel.Controls.Add(this.customField1TextBox);
      this.customFieldsPanel.Controls.Add(this.customField4Label);
      this.customFieldsPanel.Controls.Add(this.customField1Label);
      this.customFieldsPanel.Controls.Add(this.customField4TextBox);
      this.customFieldsPanel.Controls.Add(this.customField2TextBox);
      this.customFieldsPanel.Controls.Add(this.customField3Label);
      this.customFieldsPanel.Controls.Add(this.customField3TextBox);
      this.customFieldsPanel.Dock = System.Windows.Forms.DockStyle.Fill;
      this.customFieldsPanel.Location = new System.Drawing.Point(0, 91);
      this.customFieldsPanel.Name = "customFieldsPanel";
      this.customFieldsPanel.Size = new System.Drawing.Size(312, 191);
      this.customFieldsPanel.TabIndex = 3;
      // 
      // customField5TextBox
      // 
      this.customField5TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.customField5TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "CustomField5", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.customField5TextBox.Location = new System.Drawing.Point(104, 107);
      this.customField5TextBox.Name = "customField5TextBox";
      this.customField5TextBox.Size = new System.Drawing.Size(205, 22);
      this.customField5TextBox.TabIndex = 9;
      // 
      // customField1TextBox
      // 
      this.customField1TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.customField1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "CustomField1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.customField1TextBox.Location = new System.Drawing.Point(104, 3);
      this.customField1TextBox.Name = "customField1TextBox";
      this.customField1TextBox.Size = new System.Drawing.Size(205, 22);
      this.customField1TextBox.TabIndex = 1;
      // 
      // customField4TextBox
      // 
      this.customField4TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.customField4TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "CustomField4", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.customField4TextBox.Location = new System.Drawing.Point(104, 81);
      this.customField4TextBox.Name = "customField4TextBox";
      this.customField4TextBox.Size = new System.Drawing.Size(205, 22);
      this.customField4TextBox.TabIndex = 7;
      // 
      // customField2TextBox
      // 
      this.customField2TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.customField2TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "CustomField2", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.customField2TextBox.Location = new System.Drawing.Point(104, 29);
      this.customField2TextBox.Name = "customField2TextBox";
      this.customField2TextBox.Size = new System.Drawing.Size(205, 22);
      this.customField2TextBox.TabIndex = 3;
      // 
      // customField3TextBox
      // 
      this.customField3TextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
      this.customField3TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "CustomField3", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.customField3TextBox.Location = new System.Drawing.Point(104, 55);
      this.customField3TextBox.Name = "customField3TextBox";
      this.customField3TextBox.Size = new System.Drawing.Size(205, 22);
      this.customField3TextBox.TabIndex = 5;
      // 
      // dottedLine1
      // 
      this.dottedLine1.Dock = System.Windows.Forms.DockStyle.Top;
      this.dottedLine1.Location = new System.Drawing.Point(0, 84);
      this.dottedLine1.Name = "dottedLine1";
      this.dottedLine1.Orientation = System.Windows.Forms.Orientation.Horizontal;
      this.dottedLine1.Size = new System.Drawing.Size(312, 7);
      this.dottedLine1.TabIndex = 2;
      this.dottedLine1.Text = "dottedLine1";
      // 
      // panel5
      // 
      this.panel5.Controls.Add(label3);
      this.panel5.Controls.Add(this.marginTextBox);
      this.panel5.Controls.Add(salesCategoryIdLabel);
      this.panel5.Controls.Add(label2);
      this.panel5.Controls.Add(this.salesCategoryIdComboBox);
      this.panel5.Controls.Add(this.markupTextBox);
      this.panel5.Controls.Add(sellingPrice1Label);
      this.panel5.Controls.Add(ourCostLabel);
      this.panel5.Controls.Add(this.ourCostTextBox);
      this.panel5.Controls.Add(this.sellingPrice1TextBox);
      this.panel5.Dock = System.Windows.Forms.DockStyle.Top;
      this.panel5.Location = new System.Drawing.Point(0, 0);
      this.panel5.Name = "panel5";
      this.panel5.Size = new System.Drawing.Size(312, 84);
      this.panel5.TabIndex = 2;
      // 
      // marginTextBox
      // 
      this.marginTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "SellingPrice1Margin", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.marginTextBox.Location = new System.Drawing.Point(254, 60);
      this.marginTextBox.Name = "marginTextBox";
      this.marginTextBox.Size = new System.Drawing.Size(54, 22);
      this.marginTextBox.TabIndex = 9;
      this.marginTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // salesCategoryIdComboBox
      // 
      this.salesCategoryIdComboBox.DataBindings.Add(new System.Windows.Forms.Binding("SelectedItem", this.otherItemBindingSource, "SalesCategory", true, System.Windows.Forms.DataSourceUpdateMode.OnValidation));
      this.salesCategoryIdComboBox.DataSource = this.salesCategoryBindingSource;
      this.salesCategoryIdComboBox.DisplayMember = "Name";
      this.salesCategoryIdComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
      this.salesCategoryIdComboBox.FormattingEnabled = true;
      this.salesCategoryIdComboBox.Location = new System.Drawing.Point(104, 6);
      this.salesCategoryIdComboBox.Name = "salesCategoryIdComboBox";
      this.salesCategoryIdComboBox.Size = new System.Drawing.Size(204, 21);
      this.salesCategoryIdComboBox.TabIndex = 1;
      this.salesCategoryIdComboBox.ValueMember = "Id";
      // 
      // salesCategoryBindingSource
      // 
      this.salesCategoryBindingSource.DataSource = typeof(MelriVio.Data.SalesCategory);
      // 
      // markupTextBox
      // 
      this.markupTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "SellingPrice1Markup", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.markupTextBox.Location = new System.Drawing.Point(194, 59);
      this.markupTextBox.Name = "markupTextBox";
      this.markupTextBox.Size = new System.Drawing.Size(54, 22);
      this.markupTextBox.TabIndex = 8;
      this.markupTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // ourCostTextBox
      // 
      this.ourCostTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "OurCost", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.ourCostTextBox.Location = new System.Drawing.Point(104, 33);
      this.ourCostTextBox.Name = "ourCostTextBox";
      this.ourCostTextBox.Size = new System.Drawing.Size(84, 22);
      this.ourCostTextBox.TabIndex = 3;
      this.ourCostTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // sellingPrice1TextBox
      // 
      this.sellingPrice1TextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "SellingPrice1", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged, null, "N2"));
      this.sellingPrice1TextBox.Location = new System.Drawing.Point(104, 59);
      this.sellingPrice1TextBox.Name = "sellingPrice1TextBox";
      this.sellingPrice1TextBox.Size = new System.Drawing.Size(84, 22);
      this.sellingPrice1TextBox.TabIndex = 7;
      this.sellingPrice1TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right;
      // 
      // panel6
      // 
      this.panel6.Controls.Add(this.inactiveCheckBox);
      this.panel6.Controls.Add(inactiveLabel);
      this.panel6.Dock = System.Windows.Forms.DockStyle.Top;
      this.panel6.Location = new System.Drawing.Point(10, 64);
      this.panel6.Name = "panel6";
      this.panel6.Size = new System.Drawing.Size(403, 30);
      this.panel6.TabIndex = 1;
      // 
      // inactiveCheckBox
      // 
      this.inactiveCheckBox.AutoSize = true;
      this.inactiveCheckBox.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.otherItemBindingSource, "Inactive", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.inactiveCheckBox.Location = new System.Drawing.Point(62, 8);
      this.inactiveCheckBox.Name = "inactiveCheckBox";
      this.inactiveCheckBox.Size = new System.Drawing.Size(15, 14);
      this.inactiveCheckBox.TabIndex = 1;
      this.inactiveCheckBox.UseVisualStyleBackColor = true;
      // 
      // findPrimarySupplierButton
      // 
      this.findPrimarySupplierButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
      this.findPrimarySupplierButton.FlatAppearance.BorderSize = 0;
      this.findPrimarySupplierButton.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(216)))), ((int)(((byte)(107)))));
      this.findPrimarySupplierButton.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
      this.findPrimarySupplierButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
      this.findPrimarySupplierButton.Image = global::MelriVio.Properties.Resources.FindHS;
      this.findPrimarySupplierButton.Location = new System.Drawing.Point(369, 28);
      this.findPrimarySupplierButton.Name = "findPrimarySupplierButton";
      this.findPrimarySupplierButton.Size = new System.Drawing.Size(28, 23);
      this.findPrimarySupplierButton.TabIndex = 6;
      this.findPrimarySupplierButton.UseVisualStyleBackColor = true;
      this.findPrimarySupplierButton.Click += new System.EventHandler(this.findPrimarySupplierButton_Click);
      // 
      // primarySupplierTextBox
      // 
      this.primarySupplierTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.primarySupplierTextBox.BackColor = System.Drawing.SystemColors.Window;
      this.primarySupplierTextBox.Cursor = System.Windows.Forms.Cursors.Default;
      this.primarySupplierTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "Supplier.Name", true));
      this.primarySupplierTextBox.Location = new System.Drawing.Point(62, 29);
      this.primarySupplierTextBox.Name = "primarySupplierTextBox";
      this.primarySupplierTextBox.ReadOnly = true;
      this.primarySupplierTextBox.Size = new System.Drawing.Size(301, 22);
      this.primarySupplierTextBox.TabIndex = 5;
      this.primarySupplierTextBox.Click += new System.EventHandler(this.primarySupplierTextBox_Click);
      // 
      // panel3
      // 
      this.panel3.AutoScroll = true;
      this.panel3.Controls.Add(idLabel);
      this.panel3.Controls.Add(this.idTextBox);
      this.panel3.Controls.Add(primarySupplierIdLabel);
      this.panel3.Controls.Add(this.findPrimarySupplierButton);
      this.panel3.Controls.Add(this.primarySupplierTextBox);
      this.panel3.Controls.Add(nameLabel);
      this.panel3.Controls.Add(this.nameTextBox);
      this.panel3.Dock = System.Windows.Forms.DockStyle.Top;
      this.panel3.Location = new System.Drawing.Point(10, 10);
      this.panel3.Name = "panel3";
      this.panel3.Size = new System.Drawing.Size(403, 54);
      this.panel3.TabIndex = 0;
      // 
      // idTextBox
      // 
      this.idTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
      this.idTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "Id", true));
      this.idTextBox.Location = new System.Drawing.Point(340, 3);
      this.idTextBox.Name = "idTextBox";
      this.idTextBox.ReadOnly = true;
      this.idTextBox.Size = new System.Drawing.Size(60, 22);
      this.idTextBox.TabIndex = 3;
      this.idTextBox.TabStop = false;
      this.idTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
      // 
      // nameTextBox
      // 
      this.nameTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
      this.nameTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "Name", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.nameTextBox.Location = new System.Drawing.Point(62, 3);
      this.nameTextBox.Name = "nameTextBox";
      this.nameTextBox.Size = new System.Drawing.Size(246, 22);
      this.nameTextBox.TabIndex = 1;
      // 
      // panel2
      // 
      this.panel2.Controls.Add(this.notesTextBox);
      this.panel2.Dock = System.Windows.Forms.DockStyle.Fill;
      this.panel2.Location = new System.Drawing.Point(10, 112);
      this.panel2.Name = "panel2";
      this.panel2.Padding = new System.Windows.Forms.Padding(10);
      this.panel2.Size = new System.Drawing.Size(403, 180);
      this.panel2.TabIndex = 4;
      // 
      // notesTextBox
      // 
      this.notesTextBox.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.otherItemBindingSource, "Notes", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
      this.notesTextBox.Dock = System.Windows.Forms.DockStyle.Fill;
      this.notesTextBox.Location = new System.Drawing.Point(10, 10);
      this.notesTextBox.Multiline = true;
      this.notesTextBox.Name = "notesTextBox";
      this.notesTextBox.Size = new System.Drawing.Size(383, 160);
      this.nHunspellTextBoxExtender1.SetSpellCheckEnabled(this.notesTextBox, true);
      this.notesTextBox.TabIndex = 0;
      // 
      // panel4
      // 
      this.panel4.Dock = System.Windows.Forms.DockStyle.Right;
      this.panel4.Location = new System.Drawing.Point(413, 10);
      this.panel4.Name = "panel4";
      this.panel4.Size = new System.Drawing.Size(10, 282);
      this.panel4.TabIndex = 3;
      // 
      // dottedLabel1
      // 
      this.dottedLabel1.Dock = System.Windows.Forms.DockStyle.Top;
      this.dottedLabel1.Location = new System.Drawing.Point(10, 94);
      this.dottedLabel1.Name = "dottedLabel1";
      this.dottedLabel1.Size = new System.Drawing.Size(403, 18);
      this.dottedLabel1.TabIndex = 6;
      this.dottedLabel1.Text = "Notes";
      // 
      // nHunspellTextBoxExtender1
      // 
      this.nHunspellTextBoxExtender1.MaintainUserChoice = true;
      this.nHunspellTextBoxExtender1.NumberofSuggestions = ((NHunspellExtender.NHunspellTextBoxExtender.SuggestionNumbers)(4));
      this.nHunspellTextBoxExtender1.ShortcutKey = System.Windows.Forms.Shortcut.F7;
      this.nHunspellTextBoxExtender1.SpellAsYouType = true;
      // 
      // OtherItemUserControl
      // 
      this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
      this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
      this.Controls.Add(this.panel2);
      this.Controls.Add(this.dottedLabel1);
      this.Controls.Add(this.panel6);
      this.Controls.Add(this.panel3);
      this.Controls.Add(this.panel4);
      this.Controls.Add(this.panel1);
      this.Name = "OtherItemUserControl";
      this.Padding = new System.Windows.Forms.Padding(10);
      this.Size = new System.Drawing.Size(745, 302);
      this.Load += new System.EventHandler(this.OtherItemUserControl_Load);
      ((System.ComponentModel.ISupportInitialize)(this.otherItemBindingSource)).EndInit();
      this.panel1.ResumeLayout(false);
      this.customFieldsPanel.ResumeLayout(false);
      this.customFieldsPanel.PerformLayout();
      this.panel5.ResumeLayout(false);
      this.panel5.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.salesCategoryBindingSource)).EndInit();
      this.panel6.ResumeLayout(false);
      this.panel6.PerformLayout();
      this.panel3.ResumeLayout(false);
      this.panel3.PerformLayout();
      this.panel2.ResumeLayout(false);
      this.panel2.PerformLayout();
      ((System.ComponentModel.ISupportInitialize)(this.nHunspellTextBoxExtender1)).EndInit();
      this.ResumeLayout(false);

    }
    #endregion

    private System.ComponentModel.IContainer components = null;
    /// <summary>
    /// The single source for the edited item; its DataSource is replaced by the Id setter and Add
    /// rather than filled as a list.
    /// </summary>
    private System.Windows.Forms.BindingSource otherItemBindingSource;
    private System.Windows.Forms.Panel panel1;
    private System.Windows.Forms.CheckBox inactiveCheckBox;
    private System.Windows.Forms.TextBox customField5TextBox;
    private System.Windows.Forms.TextBox customField4TextBox;
    private System.Windows.Forms.TextBox customField3TextBox;
    private System.Windows.Forms.TextBox customField2TextBox;
    private System.Windows.Forms.TextBox customField1TextBox;
    private System.Windows.Forms.TextBox idTextBox;
    /// <summary>
    /// Shows Supplier.Name through a nested binding; it is always read-only, and a click opens the
    /// supplier form.
    /// </summary>
    private LinkTextBox primarySupplierTextBox;
    private System.Windows.Forms.Button findPrimarySupplierButton;
    private System.Windows.Forms.Panel panel3;
    private System.Windows.Forms.Panel panel2;
    private System.Windows.Forms.TextBox notesTextBox;
    private System.Windows.Forms.TextBox nameTextBox;
    private System.Windows.Forms.TextBox sellingPrice1TextBox;
    private System.Windows.Forms.TextBox ourCostTextBox;
    private System.Windows.Forms.ComboBox salesCategoryIdComboBox;
    /// <summary>
    /// Lists the categories for the combo box; the Id setter and Add refill it before each item is
    /// bound.
    /// </summary>
    private System.Windows.Forms.BindingSource salesCategoryBindingSource;
    /// <summary>
    /// Hidden as a whole when no custom field names were loaded.
    /// </summary>
    private System.Windows.Forms.Panel customFieldsPanel;
    private DottedLine dottedLine1;
    private System.Windows.Forms.Panel panel6;
    private System.Windows.Forms.Panel panel4;
    private System.Windows.Forms.Label customField1Label;
    private System.Windows.Forms.Label customField2Label;
    private System.Windows.Forms.Label customField3Label;
    private System.Windows.Forms.Label customField4Label;
    private System.Windows.Forms.Label customField5Label;
    private System.Windows.Forms.Panel panel5;
    private System.Windows.Forms.TextBox marginTextBox;
    private System.Windows.Forms.TextBox markupTextBox;
    private DottedLabel dottedLabel1;
    private NHunspellExtender.NHunspellTextBoxExtender nHunspellTextBoxExtender1;
  }
}
