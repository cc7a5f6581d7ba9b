/*
 * Maps the catalogue and staff tables to LINQ to SQL entities: tax profiles, sales and stock
 * categories, stock items and their additional fees, other items, suppliers, technicians, labour
 * items and labour sub-items. Column properties carry the database types, EntityRef fields hold
 * single parents, and EntitySet fields hold children. Every reference setter first calls Link.Set
 * and then copies the parent's Id into its foreign key. Some setters also move this entity between
 * the old and new parent's collections, while others pass no detach action and change only this
 * side. StockItem and LabourSubItem also raise PropertyChanged from their column setters, so
 * listeners hear of each changed value.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace MelriVio.Data
{
  [Table(Name = "TaxProfiles")]
  public partial class TaxProfile : IEntity
  {
    /// <summary>
    /// Settings are matched on their DefaultTaxProfileId and customers on their TaxProfileId.
    /// Adding to either set assigns this profile through the child's setter, and removing clears
    /// it. Customer.TaxProfile edits Customers from the other side, so the pair stays consistent
    /// whichever end changes.
    /// </summary>
    public TaxProfile() { _Settings = new EntitySet<Setting>(c => c.TaxProfile = this, c => c.TaxProfile = null); _Customers = new EntitySet<Customer>(c => c.TaxProfile = this, c => c.TaxProfile = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Tax1Name { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Tax2Name { get; set; }
    /// <summary>
    /// Rates are percentages held as double. Tax1Percent and Tax2Percent in the partial class turn
    /// them into decimal fractions, so a rate of 5 becomes 0.05.
    /// </summary>
    [Column(DbType = "Float NOT NULL")] public double Tax1Rate { get; set; }
    [Column(DbType = "Float NOT NULL")] public double Tax2Rate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2OnTax1 { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_TaxProfile", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.TaxProfiles.Remove(this))) { if (value != null) { value.TaxProfiles.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<Setting> _Settings;
    /// <summary>
    /// Keyed on DefaultTaxProfileId, so the set holds the settings that use this profile as their
    /// default.
    /// </summary>
    [Association(Name = "TaxProfile_Setting", Storage = "_Settings", ThisKey = "Id", OtherKey = "DefaultTaxProfileId")]
    public EntitySet<Setting> Settings { get { return _Settings; } set { _Settings.Assign(value); } }
    EntitySet<Customer> _Customers;
    [Association(Name = "TaxProfile_Customer", Storage = "_Customers", ThisKey = "Id", OtherKey = "TaxProfileId")]
    public EntitySet<Customer> Customers { get { return _Customers; } set { _Customers.Assign(value); } }
  }

  [Table(Name = "SalesCategories")]
  public partial class SalesCategory : IEntity
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2 { get; set; }
    /// <summary>
    /// Markup and Margin are double, while Pricing works in decimal. They are two separate columns,
    /// and nothing here keeps them consistent with each other.
    /// </summary>
    [Column(DbType = "Float NOT NULL")] public double Markup { get; set; }
    [Column(DbType = "Float NOT NULL")] public double Margin { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ExcludeFromShopCalc { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_SalesCategory", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.SalesCategories.Remove(this))) { if (value != null) { value.SalesCategories.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "StockCategories")]
  public partial class StockCategory : IEntity
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    /// <summary>
    /// DisplayName shows FriendlyName, not Name, so both columns need a value for lists to read
    /// well.
    /// </summary>
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "NVarChar(255)")] public string FriendlyName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_StockCategory", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.StockCategories.Remove(this))) { if (value != null) { value.StockCategories.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "StockItems")]
  public partial class StockItem : IEntity, INotifyPropertyChanged
  {
    /// <summary>
    /// Order detail lines and additional-fee rows that name this item go into sets whose handlers
    /// set or clear each child's StockItem reference.
    /// </summary>
    public StockItem() { _OrderDetailStockItems = new EntitySet<OrderDetailStockItem>(c => c.StockItem = this, c => c.StockItem = null); _StockItemAdditionalFees = new EntitySet<StockItemAdditionalFee>(c => c.StockItem = this, c => c.StockItem = null); }
    /// <summary>
    /// The Set helper raises this for every column property, and the SalesCategory setter raises it
    /// directly. The other association setters raise it only through the foreign-key property they
    /// write, so their own names are never reported.
    /// </summary>
    public event PropertyChangedEventHandler PropertyChanged;
    /// <summary>
    /// Compares with object.Equals, so value types are boxed and strings are compared by value. An
    /// unchanged value neither writes the field nor raises the event. CallerMemberName supplies the
    /// calling property's name, so each setter reports itself without passing a string.
    /// </summary>
    void Set<T>(ref T field, T value, [CallerMemberName] string name = null) { if (Equals(field, value)) return; field = value; PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name)); }
    /// <summary>
    /// Id also notifies. No Storage field is named, so LINQ to SQL writes the generated identity
    /// through this setter after insert, and listeners see Id change from 0.
    /// </summary>
    int _id; [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get { return _id; } set { Set(ref _id, value); } }
    int _siteId; [Column(DbType = "Int NOT NULL")] public int SiteId { get { return _siteId; } set { Set(ref _siteId, value); } }
    /// <summary>
    /// There are two nullable supplier keys: Supplier maps to PrimarySupplierId and Supplier1 to
    /// SecondarySupplierId.
    /// </summary>
    int? _primarySupplierId; [Column(DbType = "Int")] public int? PrimarySupplierId { get { return _primarySupplierId; } set { Set(ref _primarySupplierId, value); } }
    int? _secondarySupplierId; [Column(DbType = "Int")] public int? SecondarySupplierId { get { return _secondarySupplierId; } set { Set(ref _secondarySupplierId, value); } }
    int _salesCategoryId; [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get { return _salesCategoryId; } set { Set(ref _salesCategoryId, value); } }
    string _name; [Column(DbType = "NVarChar(255)")] public string Name { get { return _name; } set { Set(ref _name, value); } }
    string _supplierCodeNumber; [Column(DbType = "NVarChar(50)")] public string SupplierCodeNumber { get { return _supplierCodeNumber; } set { Set(ref _supplierCodeNumber, value); } }
    string _internalCodeNumber; [Column(DbType = "NVarChar(50)")] public string InternalCodeNumber { get { return _internalCodeNumber; } set { Set(ref _internalCodeNumber, value); } }
    string _location; [Column(DbType = "NVarChar(255)")] public string Location { get { return _location; } set { Set(ref _location, value); } }
    string _manufacturer; [Column(DbType = "NVarChar(50)")] public string Manufacturer { get { return _manufacturer; } set { Set(ref _manufacturer, value); } }
    string _productSize; [Column(DbType = "NVarChar(50)")] public string ProductSize { get { return _productSize; } set { Set(ref _productSize, value); } }
    /// <summary>
    /// OurCost is the base for every margin and markup property in the partial class. Changing it
    /// leaves the four selling prices as they are, so their margins and markups shift instead.
    /// </summary>
    decimal _ourCost; [Column(DbType = "Money NOT NULL")] public decimal OurCost { get { return _ourCost; } set { Set(ref _ourCost, value); } }
    decimal _sellingPrice1; [Column(DbType = "Money NOT NULL")] public decimal SellingPrice1 { get { return _sellingPrice1; } set { Set(ref _sellingPrice1, value); } }
    decimal _sellingPrice2; [Column(DbType = "Money NOT NULL")] public decimal SellingPrice2 { get { return _sellingPrice2; } set { Set(ref _sellingPrice2, value); } }
    decimal _sellingPrice3; [Column(DbType = "Money NOT NULL")] public decimal SellingPrice3 { get { return _sellingPrice3; } set { Set(ref _sellingPrice3, value); } }
    decimal _sellingPrice4; [Column(DbType = "Money NOT NULL")] public decimal SellingPrice4 { get { return _sellingPrice4; } set { Set(ref _sellingPrice4, value); } }
    int _stockCategoryId; [Column(DbType = "Int NOT NULL")] public int StockCategoryId { get { return _stockCategoryId; } set { Set(ref _stockCategoryId, value); } }
    string _notes; [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get { return _notes; } set { Set(ref _notes, value); } }
    bool _inactive; [Column(DbType = "Bit NOT NULL")] public bool Inactive { get { return _inactive; } set { Set(ref _inactive, value); } }
    string _customField1; [Column(DbType = "NVarChar(100)")] public string CustomField1 { get { return _customField1; } set { Set(ref _customField1, value); } }
    string _customField2; [Column(DbType = "NVarChar(100)")] public string CustomField2 { get { return _customField2; } set { Set(ref _customField2, value); } }
    string _customField3; [Column(DbType = "NVarChar(100)")] public string CustomField3 { get { return _customField3; } set { Set(ref _customField3, value); } }
    string _customField4; [Column(DbType = "NVarChar(100)")] public string CustomField4 { get { return _customField4; } set { Set(ref _customField4, value); } }
    string _customField5; [Column(DbType = "NVarChar(100)")] public string CustomField5 { get { return _customField5; } set { Set(ref _customField5, value); } }
    EntityRef<Site> _Site;
    /// <summary>
    /// Changing the site writes SiteId through its notifying setter. Listeners therefore get a
    /// SiteId notification but none named Site.
    /// </summary>
    [Association(Name = "Site_StockItem", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<OrderDetailStockItem> _OrderDetailStockItems;
    [Association(Name = "StockItem_OrderDetailStockItem", Storage = "_OrderDetailStockItems", ThisKey = "Id", OtherKey = "StockItemId")]
    public EntitySet<OrderDetailStockItem> OrderDetailStockItems { get { return _OrderDetailStockItems; } set { _OrderDetailStockItems.Assign(value); } }
    EntityRef<StockCategory> _StockCategory;
    /// <summary>
    /// Neither this reference nor the two supplier references below touch a collection on the other
    /// side; only this item's key changes. Clearing the category writes 0.
    /// </summary>
    [Association(Name = "StockCategory_StockItem", Storage = "_StockCategory", ThisKey = "StockCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public StockCategory StockCategory { get { return _StockCategory.Entity; } set { if (Link.Set(ref _StockCategory, value, null)) { if (value != null) { StockCategoryId = value.Id; } else StockCategoryId = 0; } } }
    EntityRef<Supplier> _Supplier;
    /// <summary>
    /// Clearing the primary supplier writes null, because PrimarySupplierId allows null. Supplier1
    /// does the same for SecondarySupplierId.
    /// </summary>
    [Association(Name = "Supplier_StockItem", Storage = "_Supplier", ThisKey = "PrimarySupplierId", OtherKey = "Id", IsForeignKey = true)]
    public Supplier Supplier { get { return _Supplier.Entity; } set { if (Link.Set(ref _Supplier, value, null)) { if (value != null) { PrimarySupplierId = value.Id; } else PrimarySupplierId = null; } } }
    EntityRef<Supplier> _Supplier1;
    [Association(Name = "Supplier_StockItem_Supplier1", Storage = "_Supplier1", ThisKey = "SecondarySupplierId", OtherKey = "Id", IsForeignKey = true)]
    public Supplier Supplier1 { get { return _Supplier1.Entity; } set { if (Link.Set(ref _Supplier1, value, null)) { if (value != null) { SecondarySupplierId = value.Id; } else SecondarySupplierId = null; } } }
    EntityRef<SalesCategory> _SalesCategory;
    /// <summary>
    /// After a real change this setter raises a notification named SalesCategory, in addition to
    /// SalesCategoryId's own, so listeners to the category object are told too. When Link.Set
    /// reports no change, neither is raised.
    /// </summary>
    [Association(Name = "SalesCategory_StockItem", Storage = "_SalesCategory", ThisKey = "SalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory SalesCategory { get { return _SalesCategory.Entity; } set { if (Link.Set(ref _SalesCategory, value, null)) { if (value != null) { SalesCategoryId = value.Id; } else SalesCategoryId = 0; PropertyChanged?.Invoke(this, new PropertyChangedEventArgs("SalesCategory")); } } }
    EntitySet<StockItemAdditionalFee> _StockItemAdditionalFees;
    /// <summary>
    /// Paired with StockItemAdditionalFee.StockItem, which adds to and removes from this set from
    /// its side.
    /// </summary>
    [Association(Name = "StockItem_StockItemAdditionalFee", Storage = "_StockItemAdditionalFees", ThisKey = "Id", OtherKey = "StockItemId")]
    public EntitySet<StockItemAdditionalFee> StockItemAdditionalFees { get { return _StockItemAdditionalFees; } set { _StockItemAdditionalFees.Assign(value); } }
  }

  [Table(Name = "StockItemAdditionalFees")]
  public partial class StockItemAdditionalFee
  {
    /// <summary>
    /// Each row ties one StockItemId to one AdditionalFeeId. Both keys are NOT NULL, so clearing
    /// either reference writes 0.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int StockItemId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int AdditionalFeeId { get; set; }
    EntityRef<StockItem> _StockItem;
    /// <summary>
    /// The row leaves the old item's StockItemAdditionalFees before joining the new item's set, and
    /// then StockItemId copies the new Id. The Id is still 0 if that stock item has not been saved.
    /// </summary>
    [Association(Name = "StockItem_StockItemAdditionalFee", Storage = "_StockItem", ThisKey = "StockItemId", OtherKey = "Id", IsForeignKey = true)]
    public StockItem StockItem { get { return _StockItem.Entity; } set { if (Link.Set(ref _StockItem, value, p => p.StockItemAdditionalFees.Remove(this))) { if (value != null) { value.StockItemAdditionalFees.Add(this); StockItemId = value.Id; } else StockItemId = 0; } } }
    EntityRef<AdditionalFee> _AdditionalFee;
    /// <summary>
    /// Only this side changes here; no collection on the fee is updated.
    /// </summary>
    [Association(Name = "AdditionalFee_StockItemAdditionalFee", Storage = "_AdditionalFee", ThisKey = "AdditionalFeeId", OtherKey = "Id", IsForeignKey = true)]
    public AdditionalFee AdditionalFee { get { return _AdditionalFee.Entity; } set { if (Link.Set(ref _AdditionalFee, value, null)) { if (value != null) { AdditionalFeeId = value.Id; } else AdditionalFeeId = 0; } } }
  }

  [Table(Name = "AdditionalFees")]
  public partial class AdditionalFee
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    /// <summary>
    /// A fixed money amount. SalesCategoryId is nullable, so a fee need not name a category, and
    /// clearing SalesCategory writes null.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "Int")] public int? SalesCategoryId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_AdditionalFee", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.AdditionalFees.Remove(this))) { if (value != null) { value.AdditionalFees.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
    EntityRef<SalesCategory> _SalesCategory;
    [Association(Name = "SalesCategory_AdditionalFee", Storage = "_SalesCategory", ThisKey = "SalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory SalesCategory { get { return _SalesCategory.Entity; } set { if (Link.Set(ref _SalesCategory, value, null)) { if (value != null) { SalesCategoryId = value.Id; } else SalesCategoryId = null; } } }
  }

  [Table(Name = "OtherItems")]
  public partial class OtherItem : IEntity
  {
    /// <summary>
    /// Order detail lines for this item are wired like StockItem's: adding one points its OtherItem
    /// reference here, and removing one clears it.
    /// </summary>
    public OtherItem() { _OrderDetailOtherItems = new EntitySet<OrderDetailOtherItem>(c => c.OtherItem = this, c => c.OtherItem = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "Int")] public int? SupplierId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    /// <summary>
    /// There is one price level, and the partial class gives it margin and markup helpers over
    /// OurCost. Unlike StockItem, these setters raise no notifications.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal OurCost { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal SellingPrice1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField1 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField2 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField3 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField4 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField5 { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_OtherItem", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<OrderDetailOtherItem> _OrderDetailOtherItems;
    [Association(Name = "OtherItem_OrderDetailOtherItem", Storage = "_OrderDetailOtherItems", ThisKey = "Id", OtherKey = "OtherItemId")]
    public EntitySet<OrderDetailOtherItem> OrderDetailOtherItems { get { return _OrderDetailOtherItems; } set { _OrderDetailOtherItems.Assign(value); } }
    EntityRef<Supplier> _Supplier;
    /// <summary>
    /// Clearing the supplier writes null, because SupplierId allows null. No collection on the
    /// supplier is touched.
    /// </summary>
    [Association(Name = "Supplier_OtherItem", Storage = "_Supplier", ThisKey = "SupplierId", OtherKey = "Id", IsForeignKey = true)]
    public Supplier Supplier { get { return _Supplier.Entity; } set { if (Link.Set(ref _Supplier, value, null)) { if (value != null) { SupplierId = value.Id; } else SupplierId = null; } } }
    EntityRef<SalesCategory> _SalesCategory;
    [Association(Name = "SalesCategory_OtherItem", Storage = "_SalesCategory", ThisKey = "SalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory SalesCategory { get { return _SalesCategory.Entity; } set { if (Link.Set(ref _SalesCategory, value, null)) { if (value != null) { SalesCategoryId = value.Id; } else SalesCategoryId = 0; } } }
  }

  [Table(Name = "Suppliers")]
  public partial class Supplier : IEntity
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Address { get; set; }
    [Column(DbType = "NVarChar(50)")] public string City { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Province { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Country { get; set; }
    [Column(DbType = "NVarChar(50)")] public string PostalCode { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Contact { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Email { get; set; }
    /// <summary>
    /// Phone1Display and Phone2Display in the partial class return these values unchanged.
    /// </summary>
    [Column(DbType = "NVarChar(50)")] public string Phone1 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone2 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone3 { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField1 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField2 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField3 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField4 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField5 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField6 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField7 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField8 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField9 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField10 { get; set; }
    EntityRef<Site> _Site;
    /// <summary>
    /// Two-way with Site.Suppliers: the supplier leaves the old site's set, joins the new one's,
    /// and SiteId follows.
    /// </summary>
    [Association(Name = "Site_Supplier", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.Suppliers.Remove(this))) { if (value != null) { value.Suppliers.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "Technicians")]
  public partial class Technician : IEntity
  {
    /// <summary>
    /// Five sets are linked through TechnicianId: order headers, service labour lines, stock lines,
    /// other-item lines and appointments. Adding a child assigns this technician through the
    /// child's setter, and removing one clears it.
    /// </summary>
    public Technician() { _OrderHeaders = new EntitySet<OrderHeader>(c => c.Technician = this, c => c.Technician = null); _OrderDetailServiceLabours = new EntitySet<OrderDetailServiceLabour>(c => c.Technician = this, c => c.Technician = null); _OrderDetailStockItems = new EntitySet<OrderDetailStockItem>(c => c.Technician = this, c => c.Technician = null); _OrderDetailOtherItems = new EntitySet<OrderDetailOtherItem>(c => c.Technician = this, c => c.Technician = null); _Appointments = new EntitySet<Appointment>(c => c.Technician = this, c => c.Technician = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// Excluded from the concurrency check like Customer.Picture, and exposed as bytes through
    /// PictureBytes.
    /// </summary>
    [Column(DbType = "VarBinary(MAX)", UpdateCheck = UpdateCheck.Never)] public Binary Picture { get; set; }
    /// <summary>
    /// The hourly rate is money and maps to decimal, while hours per day is Float and maps to
    /// double.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal AverageHourlyRate { get; set; }
    [Column(DbType = "Float NOT NULL")] public double AverageHoursPerDay { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Province { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Country { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Address { get; set; }
    [Column(DbType = "NVarChar(50)")] public string City { get; set; }
    [Column(DbType = "NVarChar(50)")] public string PostalCode { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Contact { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Email { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone1 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone1Type { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone2 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone2Type { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone3 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone3Type { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField1 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField2 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField3 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField4 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField5 { get; set; }
    /// <summary>
    /// The ARGB color is held as a signed int, and the Color property in the partial class converts
    /// it both ways. Fully opaque colors are stored as negative numbers, because the alpha byte
    /// 0xFF sets the sign bit.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int ColorArgb { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_Technician", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.Technicians.Remove(this))) { if (value != null) { value.Technicians.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<OrderHeader> _OrderHeaders;
    [Association(Name = "Technician_OrderHeader", Storage = "_OrderHeaders", ThisKey = "Id", OtherKey = "TechnicianId")]
    public EntitySet<OrderHeader> OrderHeaders { get { return _OrderHeaders; } set { _OrderHeaders.Assign(value); } }
    EntitySet<OrderDetailServiceLabour> _OrderDetailServiceLabours;
    [Association(Name = "Technician_OrderDetailServiceLabour", Storage = "_OrderDetailServiceLabours", ThisKey = "Id", OtherKey = "TechnicianId")]
    public EntitySet<OrderDetailServiceLabour> OrderDetailServiceLabours { get { return _OrderDetailServiceLabours; } set { _OrderDetailServiceLabours.Assign(value); } }
    EntitySet<OrderDetailStockItem> _OrderDetailStockItems;
    [Association(Name = "Technician_OrderDetailStockItem", Storage = "_OrderDetailStockItems", ThisKey = "Id", OtherKey = "TechnicianId")]
    public EntitySet<OrderDetailStockItem> OrderDetailStockItems { get { return _OrderDetailStockItems; } set { _OrderDetailStockItems.Assign(value); } }
    EntitySet<OrderDetailOtherItem> _OrderDetailOtherItems;
    [Association(Name = "Technician_OrderDetailOtherItem", Storage = "_OrderDetailOtherItems", ThisKey = "Id", OtherKey = "TechnicianId")]
    public EntitySet<OrderDetailOtherItem> OrderDetailOtherItems { get { return _OrderDetailOtherItems; } set { _OrderDetailOtherItems.Assign(value); } }
    EntitySet<Appointment> _Appointments;
    /// <summary>
    /// Paired with Appointment.Technician, which edits this set from its side and nulls
    /// TechnicianId on removal.
    /// </summary>
    [Association(Name = "Technician_Appointment", Storage = "_Appointments", ThisKey = "Id", OtherKey = "TechnicianId")]
    public EntitySet<Appointment> Appointments { get { return _Appointments; } set { _Appointments.Assign(value); } }
  }

  [Table(Name = "LabourItems")]
  public partial class LabourItem : IEntity
  {
    /// <summary>
    /// Service labour lines and sub-items whose LabourItemId names this item go into sets that set
    /// or clear each child's LabourItem reference.
    /// </summary>
    public LabourItem() { _OrderDetailServiceLabours = new EntitySet<OrderDetailServiceLabour>(c => c.LabourItem = this, c => c.LabourItem = null); _LabourSubItems = new EntitySet<LabourSubItem>(c => c.LabourItem = this, c => c.LabourItem = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// Code and Description together make DisplayName, and a blank Description leaves Code alone.
    /// </summary>
    [Column(DbType = "NVarChar(50)")] public string Code { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_LabourItem", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.LabourItems.Remove(this))) { if (value != null) { value.LabourItems.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<OrderDetailServiceLabour> _OrderDetailServiceLabours;
    [Association(Name = "LabourItem_OrderDetailServiceLabour", Storage = "_OrderDetailServiceLabours", ThisKey = "Id", OtherKey = "LabourItemId")]
    public EntitySet<OrderDetailServiceLabour> OrderDetailServiceLabours { get { return _OrderDetailServiceLabours; } set { _OrderDetailServiceLabours.Assign(value); } }
    EntityRef<SalesCategory> _SalesCategory;
    /// <summary>
    /// Only this side changes here: SalesCategoryId takes the new Id, or 0 when the category is
    /// cleared.
    /// </summary>
    [Association(Name = "SalesCategory_LabourItem", Storage = "_SalesCategory", ThisKey = "SalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory SalesCategory { get { return _SalesCategory.Entity; } set { if (Link.Set(ref _SalesCategory, value, null)) { if (value != null) { SalesCategoryId = value.Id; } else SalesCategoryId = 0; } } }
    EntitySet<LabourSubItem> _LabourSubItems;
    /// <summary>
    /// Paired with LabourSubItem.LabourItem, so moving a sub-item updates the sets on both the old
    /// item and the new item.
    /// </summary>
    [Association(Name = "LabourItem_LabourSubItem", Storage = "_LabourSubItems", ThisKey = "Id", OtherKey = "LabourItemId")]
    public EntitySet<LabourSubItem> LabourSubItems { get { return _LabourSubItems; } set { _LabourSubItems.Assign(value); } }
  }

  [Table(Name = "LabourSubItems")]
  public partial class LabourSubItem : INotifyPropertyChanged
  {
    /// <summary>
    /// Service labour lines that name this sub-item through LabourSubItemId are added and removed
    /// through this set's handlers.
    /// </summary>
    public LabourSubItem() { _OrderDetailServiceLabours = new EntitySet<OrderDetailServiceLabour>(c => c.LabourSubItem = this, c => c.LabourSubItem = null); }
    public event PropertyChangedEventHandler PropertyChanged;
    /// <summary>
    /// The same notifying helper as StockItem's. Here Id is a plain auto-property, so the generated
    /// identity arrives without a notification.
    /// </summary>
    void Set<T>(ref T field, T value, [CallerMemberName] string name = null) { if (Equals(field, value)) return; field = value; PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name)); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    string _description; [Column(DbType = "NVarChar(255)")] public string Description { get { return _description; } set { Set(ref _description, value); } }
    decimal _amount; [Column(DbType = "Money NOT NULL")] public decimal Amount { get { return _amount; } set { Set(ref _amount, value); } }
    /// <summary>
    /// Amount is money and maps to decimal, while AllowedHours is Float and maps to double.
    /// </summary>
    double _allowedHours; [Column(DbType = "Float NOT NULL")] public double AllowedHours { get { return _allowedHours; } set { Set(ref _allowedHours, value); } }
    bool _isSystem; [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get { return _isSystem; } set { Set(ref _isSystem, value); } }
    /// <summary>
    /// The LabourItem setter writes this key through the notifying setter. Moving a sub-item
    /// therefore raises a LabourItemId notification but none named LabourItem.
    /// </summary>
    int _labourItemId; [Column(DbType = "Int NOT NULL")] public int LabourItemId { get { return _labourItemId; } set { Set(ref _labourItemId, value); } }
    bool _inactive; [Column(DbType = "Bit NOT NULL")] public bool Inactive { get { return _inactive; } set { Set(ref _inactive, value); } }
    int _siteId; [Column(DbType = "Int NOT NULL")] public int SiteId { get { return _siteId; } set { Set(ref _siteId, value); } }
    EntityRef<Site> _Site;
    [Association(Name = "Site_LabourSubItem", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.LabourSubItems.Remove(this))) { if (value != null) { value.LabourSubItems.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<OrderDetailServiceLabour> _OrderDetailServiceLabours;
    [Association(Name = "LabourSubItem_OrderDetailServiceLabour", Storage = "_OrderDetailServiceLabours", ThisKey = "Id", OtherKey = "LabourSubItemId")]
    public EntitySet<OrderDetailServiceLabour> OrderDetailServiceLabours { get { return _OrderDetailServiceLabours; } set { _OrderDetailServiceLabours.Assign(value); } }
    EntityRef<LabourItem> _LabourItem;
    [Association(Name = "LabourItem_LabourSubItem", Storage = "_LabourItem", ThisKey = "LabourItemId", OtherKey = "Id", IsForeignKey = true)]
    public LabourItem LabourItem { get { return _LabourItem.Entity; } set { if (Link.Set(ref _LabourItem, value, p => p.LabourSubItems.Remove(this))) { if (value != null) { value.LabourSubItems.Add(this); LabourItemId = value.Id; } else LabourItemId = 0; } } }
  }
}
