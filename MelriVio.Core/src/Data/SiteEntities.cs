/*
 * Maps site-level configuration tables onto LINQ to SQL entity classes. [Table] binds each class
 * to a table, [Column] binds each property to a column, and [Association] on EntityRef or
 * EntitySet storage fields maps the relations. A Site owns several per-site lists and one Setting
 * row, and may belong to a Company, which has one CompanyControl row. Each relation setter calls
 * Link.Set, and only when that returns true does it copy the parent's Id into the foreign key
 * column and, where a back side is mapped, update that side as well. EditionProperty,
 * SchemaVersion, TableName, CustomField and Attachment carry no mapped associations.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace MelriVio.Data
{
  [Table(Name = "Sites")]
  public partial class Site
  {
    /// <summary>
    /// Each EntitySet is built with an attach callback that sets the child's Site to this site and
    /// a detach callback that sets it to null. Adding a child to DocumentTypes therefore sets the
    /// child's SiteId through its Site setter, and removing it sets SiteId to 0. The getters return
    /// these fields directly, so the sets are created here before anything reads or assigns them.
    /// </summary>
    public Site() { _DocumentTypes = new EntitySet<DocumentType>(c => c.Site = this, c => c.Site = null); _ResourceSchedules = new EntitySet<ResourceSchedule>(c => c.Site = this, c => c.Site = null); _Technicians = new EntitySet<Technician>(c => c.Site = this, c => c.Site = null); _LabourItems = new EntitySet<LabourItem>(c => c.Site = this, c => c.Site = null); _LabourSubItems = new EntitySet<LabourSubItem>(c => c.Site = this, c => c.Site = null); _AdditionalFees = new EntitySet<AdditionalFee>(c => c.Site = this, c => c.Site = null); _SalesCategories = new EntitySet<SalesCategory>(c => c.Site = this, c => c.Site = null); _TaxProfiles = new EntitySet<TaxProfile>(c => c.Site = this, c => c.Site = null); _Suppliers = new EntitySet<Supplier>(c => c.Site = this, c => c.Site = null); _TransactionTypes = new EntitySet<TransactionType>(c => c.Site = this, c => c.Site = null); _PaymentTypes = new EntitySet<PaymentType>(c => c.Site = this, c => c.Site = null); _StockCategories = new EntitySet<StockCategory>(c => c.Site = this, c => c.Site = null); _Disclaimers = new EntitySet<Disclaimer>(c => c.Site = this, c => c.Site = null); }
    /// <summary>
    /// The database fills in this identity on insert. Until the row is submitted it holds the int
    /// default of 0, which is the value a child's setter copies into its SiteId if it is linked
    /// before then.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Edition { get; set; }
    [Column(DbType = "DateTime")] public DateTime? Provisioned { get; set; }
    /// <summary>
    /// Nullable, so a site can exist without a company. The Company setter writes null here when
    /// the company is cleared.
    /// </summary>
    [Column(DbType = "Int")] public int? CompanyId { get; set; }
    /// <summary>
    /// Backing store for the one-to-one Setting row. The key column is Settings.SiteId, so this
    /// side is marked IsForeignKey = false and its setter writes no key of its own.
    /// </summary>
    EntityRef<Setting> _Setting;
    /// <summary>
    /// Link.Set gets a callback that clears the Site of a Setting given to it. When the call
    /// returns true and a Setting is supplied, that Setting's Site is set to this site, and its own
    /// setter then copies Id into its SiteId.
    /// </summary>
    [Association(Name = "Site_Setting", Storage = "_Setting", ThisKey = "Id", OtherKey = "SiteId", IsUnique = true, IsForeignKey = false)]
    public Setting Setting { get { return _Setting.Entity; } set { if (Link.Set(ref _Setting, value, c => c.Site = null) && value != null) value.Site = this; } }
    EntityRef<Company> _Company;
    /// <summary>
    /// No callback is passed because nothing on Company refers back to sites, so only CompanyId
    /// changes. Assigning a company whose Id is 7 writes 7, and assigning null writes null.
    /// </summary>
    [Association(Name = "Company_Site", Storage = "_Company", ThisKey = "CompanyId", OtherKey = "Id", IsForeignKey = true)]
    public Company Company { get { return _Company.Entity; } set { if (Link.Set(ref _Company, value, null)) { if (value != null) { CompanyId = value.Id; } else CompanyId = null; } } }
    /// <summary>
    /// The same shape repeats for every list below. ThisKey Id matches the child's SiteId column,
    /// and the setter uses Assign, which replaces the contents of the existing set instead of
    /// swapping the instance, so the constructor's callbacks keep firing.
    /// </summary>
    EntitySet<DocumentType> _DocumentTypes;
    [Association(Name = "Site_DocumentType", Storage = "_DocumentTypes", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<DocumentType> DocumentTypes { get { return _DocumentTypes; } set { _DocumentTypes.Assign(value); } }
    EntitySet<ResourceSchedule> _ResourceSchedules;
    [Association(Name = "Site_ResourceSchedule", Storage = "_ResourceSchedules", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<ResourceSchedule> ResourceSchedules { get { return _ResourceSchedules; } set { _ResourceSchedules.Assign(value); } }
    EntitySet<Technician> _Technicians;
    [Association(Name = "Site_Technician", Storage = "_Technicians", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<Technician> Technicians { get { return _Technicians; } set { _Technicians.Assign(value); } }
    /// <summary>
    /// LabourItems and LabourSubItems hang directly off the site. No association between the two
    /// types is mapped here.
    /// </summary>
    EntitySet<LabourItem> _LabourItems;
    [Association(Name = "Site_LabourItem", Storage = "_LabourItems", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<LabourItem> LabourItems { get { return _LabourItems; } set { _LabourItems.Assign(value); } }
    EntitySet<LabourSubItem> _LabourSubItems;
    [Association(Name = "Site_LabourSubItem", Storage = "_LabourSubItems", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<LabourSubItem> LabourSubItems { get { return _LabourSubItems; } set { _LabourSubItems.Assign(value); } }
    EntitySet<AdditionalFee> _AdditionalFees;
    [Association(Name = "Site_AdditionalFee", Storage = "_AdditionalFees", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<AdditionalFee> AdditionalFees { get { return _AdditionalFees; } set { _AdditionalFees.Assign(value); } }
    EntitySet<SalesCategory> _SalesCategories;
    [Association(Name = "Site_SalesCategory", Storage = "_SalesCategories", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<SalesCategory> SalesCategories { get { return _SalesCategories; } set { _SalesCategories.Assign(value); } }
    EntitySet<TaxProfile> _TaxProfiles;
    [Association(Name = "Site_TaxProfile", Storage = "_TaxProfiles", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<TaxProfile> TaxProfiles { get { return _TaxProfiles; } set { _TaxProfiles.Assign(value); } }
    EntitySet<Supplier> _Suppliers;
    [Association(Name = "Site_Supplier", Storage = "_Suppliers", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<Supplier> Suppliers { get { return _Suppliers; } set { _Suppliers.Assign(value); } }
    EntitySet<TransactionType> _TransactionTypes;
    [Association(Name = "Site_TransactionType", Storage = "_TransactionTypes", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<TransactionType> TransactionTypes { get { return _TransactionTypes; } set { _TransactionTypes.Assign(value); } }
    EntitySet<PaymentType> _PaymentTypes;
    [Association(Name = "Site_PaymentType", Storage = "_PaymentTypes", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<PaymentType> PaymentTypes { get { return _PaymentTypes; } set { _PaymentTypes.Assign(value); } }
    EntitySet<StockCategory> _StockCategories;
    [Association(Name = "Site_StockCategory", Storage = "_StockCategories", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<StockCategory> StockCategories { get { return _StockCategories; } set { _StockCategories.Assign(value); } }
    /// <summary>
    /// Disclaimers link to the site only. Disclaimer.DocumentTypeId has no association, so it is
    /// never resolved to a DocumentType object.
    /// </summary>
    EntitySet<Disclaimer> _Disclaimers;
    [Association(Name = "Site_Disclaimer", Storage = "_Disclaimers", ThisKey = "Id", OtherKey = "SiteId")]
    public EntitySet<Disclaimer> Disclaimers { get { return _Disclaimers; } set { _Disclaimers.Assign(value); } }
  }

  [Table(Name = "Company")]
  public partial class Company
  {
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Country { get; set; }
    /// <summary>
    /// Identity assigned on insert. Site.CompanyId and CompanyControl.CompanyId receive this value
    /// when a Company is assigned to them.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(50)")] public string BusinessNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string TaxNumber { get; set; }
    EntityRef<CompanyControl> _CompanyControl;
    /// <summary>
    /// One-to-one with the key on CompanyControl.CompanyId. The setter clears the Company of a
    /// control handed to the callback, then points a new control back at this company, which writes
    /// that control's CompanyId.
    /// </summary>
    [Association(Name = "Company_CompanyControl", Storage = "_CompanyControl", ThisKey = "Id", OtherKey = "CompanyId", IsUnique = true, IsForeignKey = false)]
    public CompanyControl CompanyControl { get { return _CompanyControl.Entity; } set { if (Link.Set(ref _CompanyControl, value, c => c.Company = null) && value != null) value.Company = this; } }
  }

  [Table(Name = "CompanyControl")]
  public partial class CompanyControl
  {
    /// <summary>
    /// Each document kind pairs a not-null int number with an optional prefix, for estimates,
    /// orders, invoices, credits and receipts. These columns keep LINQ to SQL's default update
    /// check, so if another context has already saved a change to this row, SubmitChanges raises a
    /// change conflict rather than overwriting it.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int CurrentEstimateNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string EstimatePrefix { get; set; }
    [Column(DbType = "Int NOT NULL")] public int CurrentOrderNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string OrderPrefix { get; set; }
    [Column(DbType = "Int NOT NULL")] public int CurrentInvoiceNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string InvoicePrefix { get; set; }
    [Column(DbType = "Int NOT NULL")] public int CurrentCreditNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string CreditPrefix { get; set; }
    [Column(DbType = "Int NOT NULL")] public int CurrentReceiptNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string ReceiptPrefix { get; set; }
    [Column(DbType = "Int NOT NULL")] public int ZeroPadLength { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// Not nullable, so clearing Company writes 0 here rather than null.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int CompanyId { get; set; }
    EntityRef<Company> _Company;
    [Association(Name = "Company_CompanyControl", Storage = "_Company", ThisKey = "CompanyId", OtherKey = "Id", IsForeignKey = true)]
    public Company Company { get { return _Company.Entity; } set { if (Link.Set(ref _Company, value, p => p.CompanyControl = null)) { if (value != null) { value.CompanyControl = this; CompanyId = value.Id; } else CompanyId = 0; } } }
  }

  [Table(Name = "Settings")]
  public partial class Setting
  {
    [Column(DbType = "Bit NOT NULL")] public bool DefaultChargeCustomer { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DefaultInterestRate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool DefaultSendStatement { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool DefaultChargeInterest { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal DefaultMaxCharge { get; set; }
    [Column(DbType = "NVarChar(50)")] public string DefaultCountry { get; set; }
    /// <summary>
    /// The enum is stored in an Int column; LINQ to SQL converts between the enum and its integer
    /// value on read and write.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public ShopSupplyCalculation ShopSuppliesCalculationMethod { get; set; }
    [Column(DbType = "Float NOT NULL")] public double ShopSuppliesRate { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal ShopSuppliesMax { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DefaultMarkupStock { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DefaultGrossMargin { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool SendToPrinter { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool EnforceManagerAccess { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal TechnicianHourlyRate { get; set; }
    [Column(DbType = "Float NOT NULL")] public double TechnicianHoursPerDay { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SmtpServerPort { get; set; }
    [Column(DbType = "NVarChar(50)")] public string DefaultProvince { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal ShopSuppliesMin { get; set; }
    [Column(DbType = "NVarChar(255)")] public string CustomerInvoiceReport { get; set; }
    [Column(DbType = "NVarChar(255)")] public string CustomerInvoiceReportType { get; set; }
    /// <summary>
    /// Left out of the optimistic concurrency check, so the WHERE clause of an update does not
    /// compare this large text. Every MAX column in this file carries the same setting.
    /// </summary>
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string EmailSignature { get; set; }
    /// <summary>
    /// Nullable key written by the TaxProfile setter: the profile's Id when one is assigned, null
    /// when cleared.
    /// </summary>
    [Column(DbType = "Int")] public int? DefaultTaxProfileId { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal DefaultLabourRate { get; set; }
    /// <summary>
    /// This is the key column for the FeeSalesCategory property below, even though the names
    /// differ.
    /// </summary>
    [Column(DbType = "Int")] public int? DefaultFeeSalesCategoryId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// Not nullable. The Site setter writes the site's Id here, or 0 when the site is cleared.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// Unlike the other four sales category keys, this one is Int NOT NULL, so clearing
    /// ShopSuppliesSalesCategory writes 0 while clearing the others writes null.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int ShopSuppliesSalesCategoryId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PrintBusinessNumber { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PrintTaxNumber { get; set; }
    [Column(DbType = "Int")] public int? LabourSalesCategoryId { get; set; }
    [Column(DbType = "Int")] public int? PartSalesCategoryId { get; set; }
    [Column(DbType = "Int")] public int? DiscountSalesCategoryId { get; set; }
    EntityRef<Site> _Site;
    /// <summary>
    /// The callback clears Setting on a site handed to it. A new site gets its Setting set to this
    /// row before SiteId is copied, which keeps the one-to-one pair consistent from both ends.
    /// </summary>
    [Association(Name = "Site_Setting", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.Setting = null)) { if (value != null) { value.Setting = this; SiteId = value.Id; } else SiteId = 0; } } }
    EntityRef<SalesCategory> _ShopSuppliesSalesCategory;
    /// <summary>
    /// This is the first of five associations to SalesCategory, each with its own Name so the
    /// mapping can tell them apart. All five pass a null callback and update only their own key
    /// column.
    /// </summary>
    [Association(Name = "SalesCategory_Setting_ShopSuppliesSalesCategory", Storage = "_ShopSuppliesSalesCategory", ThisKey = "ShopSuppliesSalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory ShopSuppliesSalesCategory { get { return _ShopSuppliesSalesCategory.Entity; } set { if (Link.Set(ref _ShopSuppliesSalesCategory, value, null)) { if (value != null) { ShopSuppliesSalesCategoryId = value.Id; } else ShopSuppliesSalesCategoryId = 0; } } }
    EntityRef<TaxProfile> _TaxProfile;
    /// <summary>
    /// Unlike the category links, this one keeps a back collection. The old profile's Settings
    /// loses this row, the new profile's Settings gains it, and DefaultTaxProfileId becomes the new
    /// Id, or null if the profile is cleared.
    /// </summary>
    [Association(Name = "TaxProfile_Setting", Storage = "_TaxProfile", ThisKey = "DefaultTaxProfileId", OtherKey = "Id", IsForeignKey = true)]
    public TaxProfile TaxProfile { get { return _TaxProfile.Entity; } set { if (Link.Set(ref _TaxProfile, value, p => p.Settings.Remove(this))) { if (value != null) { value.Settings.Add(this); DefaultTaxProfileId = value.Id; } else DefaultTaxProfileId = null; } } }
    EntityRef<SalesCategory> _LabourSalesCategory;
    [Association(Name = "SalesCategory_Setting_LabourSalesCategory", Storage = "_LabourSalesCategory", ThisKey = "LabourSalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory LabourSalesCategory { get { return _LabourSalesCategory.Entity; } set { if (Link.Set(ref _LabourSalesCategory, value, null)) { if (value != null) { LabourSalesCategoryId = value.Id; } else LabourSalesCategoryId = null; } } }
    EntityRef<SalesCategory> _PartSalesCategory;
    [Association(Name = "SalesCategory_Setting_PartSalesCategory", Storage = "_PartSalesCategory", ThisKey = "PartSalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory PartSalesCategory { get { return _PartSalesCategory.Entity; } set { if (Link.Set(ref _PartSalesCategory, value, null)) { if (value != null) { PartSalesCategoryId = value.Id; } else PartSalesCategoryId = null; } } }
    EntityRef<SalesCategory> _FeeSalesCategory;
    [Association(Name = "SalesCategory_Setting_FeeSalesCategory", Storage = "_FeeSalesCategory", ThisKey = "DefaultFeeSalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory FeeSalesCategory { get { return _FeeSalesCategory.Entity; } set { if (Link.Set(ref _FeeSalesCategory, value, null)) { if (value != null) { DefaultFeeSalesCategoryId = value.Id; } else DefaultFeeSalesCategoryId = null; } } }
    EntityRef<SalesCategory> _DiscountSalesCategory;
    [Association(Name = "SalesCategory_Setting_DiscountSalesCategory", Storage = "_DiscountSalesCategory", ThisKey = "DiscountSalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory DiscountSalesCategory { get { return _DiscountSalesCategory.Entity; } set { if (Link.Set(ref _DiscountSalesCategory, value, null)) { if (value != null) { DiscountSalesCategoryId = value.Id; } else DiscountSalesCategoryId = null; } } }
  }

  [Table(Name = "DocumentTypes")]
  public partial class DocumentType
  {
    /// <summary>
    /// Each row holds text columns together with a Culture string and its SiteId. Nothing in the
    /// mapping limits a site to one row per culture.
    /// </summary>
    [Column(DbType = "NVarChar(255)")] public string EstimateText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string CreditText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string OrderText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string InvoiceText { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Culture { get; set; }
    [Column(DbType = "NVarChar(255)")] public string NewEstimateText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string NewOrderText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string ConvertEstimateText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string OrdersText { get; set; }
    [Column(DbType = "NVarChar(255)")] public string RepairOrderText { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    EntityRef<Site> _Site;
    /// <summary>
    /// Moving a DocumentType from site A to site B removes it from A.DocumentTypes, adds it to
    /// B.DocumentTypes and sets SiteId to B's Id. Setting null removes it and leaves SiteId at 0.
    /// </summary>
    [Association(Name = "Site_DocumentType", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.DocumentTypes.Remove(this))) { if (value != null) { value.DocumentTypes.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "ResourceSchedules")]
  public partial class ResourceSchedule
  {
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// Written only through the Site setter below or by the site's EntitySet callbacks, both of
    /// which go through that setter.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
    /// <summary>
    /// The same pattern as DocumentType.Site: the old site's ResourceSchedules loses this row, and
    /// the new site's gains it before SiteId is copied.
    /// </summary>
    [Association(Name = "Site_ResourceSchedule", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.ResourceSchedules.Remove(this))) { if (value != null) { value.ResourceSchedules.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "EditionProperties")]
  public partial class EditionProperty
  {
    /// <summary>
    /// Edition is a plain string, as is Site.Edition; no association ties them. A row is found by
    /// its Edition, Property and Culture strings, and nothing in the mapping makes that triple
    /// unique.
    /// </summary>
    [Column(DbType = "NVarChar(50)")] public string Edition { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Property { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Culture { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Value { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
  }

  [Table(Name = "SchemaVersions")]
  public partial class SchemaVersion
  {
    [Column(DbType = "NVarChar(50)")] public string Feature { get; set; }
    /// <summary>
    /// A not-null int paired with the Feature string. Only Id is a key, so the mapping alone allows
    /// repeated Feature values.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int Version { get; set; }
    [Column(DbType = "NVarChar(50)")] public string ApiKey { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string LicenceKey { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
  }

  [Table(Name = "TableNames")]
  public partial class TableName
  {
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "NVarChar(255)")] public string FriendlyName { get; set; }
    /// <summary>
    /// A not-null count stored on the row itself. Nothing in this mapping derives it from
    /// CustomField rows.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int CustomFieldsCount { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
  }

  [Table(Name = "CustomFields")]
  public partial class CustomField
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// A plain column with no association, so these rows never appear in any of Site's sets and
    /// assigning SiteId touches no Site object.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// Stored as a string of up to 50 characters, while TableName.Name allows 255. No association
    /// ties the two.
    /// </summary>
    [Column(DbType = "NVarChar(50)")] public string TableName { get; set; }
    /// <summary>
    /// Ten fixed slots, CustomField1 through CustomField10, each up to 100 characters.
    /// </summary>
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
  }

  [Table(Name = "Disclaimers")]
  public partial class Disclaimer
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// A plain int with no mapped association, so reading it never loads a DocumentType.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int DocumentTypeId { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Description { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_Disclaimer", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.Disclaimers.Remove(this))) { if (value != null) { value.Disclaimers.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "Attachments")]
  public partial class Attachment
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// ParentType and ParentId are two plain columns; nothing here resolves the pair to an entity
    /// or checks that the parent exists.
    /// </summary>
    [Column(DbType = "NVarChar(50)")] public string ParentType { get; set; }
    [Column(DbType = "Int NOT NULL")] public int ParentId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string FileName { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    /// <summary>
    /// Not marked IsDelayLoaded, so reading an Attachment row fetches its whole content along with
    /// the other columns.
    /// </summary>
    [Column(DbType = "VarBinary(MAX)", UpdateCheck = UpdateCheck.Never)] public Binary Content { get; set; }
    /// <summary>
    /// SQL DateTime cannot hold dates before 1753, so an Attachment left with the default
    /// DateTime.MinValue cannot be inserted.
    /// </summary>
    [Column(DbType = "DateTime NOT NULL")] public DateTime DateAdded { get; set; }
  }
}
