/*
 * Maps order records to SQL tables through LINQ to SQL attributes: an order header and its
 * customer and service-item rows, labour, stock and other line items, attention items, checkout
 * payments, receivable transactions with their details, and the transaction and payment type
 * lists. Many-to-one links are EntityRef fields whose setters keep the foreign-key column in step
 * with the referenced entity, and sometimes with that entity's collection. One-to-many links are
 * EntitySets built in constructors with callbacks that point each child back at its parent. Only
 * OrderHeader raises PropertyChanged; the other classes use plain auto-properties.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace MelriVio.Data
{
  [Table(Name = "OrderHeader")]
  public partial class OrderHeader : IEntity, INotifyPropertyChanged, IEditableObject
  {
    /// <summary>
    /// Both sets get an add callback that sets the child's OrderHeader to this header and a remove
    /// callback that sets it to null. Adding an OrderCheckoutDetail therefore runs its OrderHeader
    /// setter, which copies this header's Id into OrderHeaderId. Removing it writes 0 there,
    /// because that column is non-nullable, while a removed TransactionArHeader gets null. The sets
    /// must exist from construction because the collection setters call Assign on them and never
    /// replace them.
    /// </summary>
    public OrderHeader() { _OrderCheckoutDetails = new EntitySet<OrderCheckoutDetail>(c => c.OrderHeader = this, c => c.OrderHeader = null); _TransactionArHeaders = new EntitySet<TransactionArHeader>(c => c.OrderHeader = this, c => c.OrderHeader = null); }
    public event PropertyChangedEventHandler PropertyChanged;
    /// <summary>
    /// Every mapped OrderHeader property stores through here, and CallerMemberName supplies the
    /// event name, so setting Total raises "Total". object.Equals decides whether anything changed,
    /// so assigning the current value raises nothing. For decimals the comparison is by numeric
    /// value: writing 5.00m over a stored 5.0m is ignored, and the field keeps 5.0m. Handlers run
    /// synchronously inside the setter, after the field already holds the new value.
    /// </summary>
    void Set<T>(ref T field, T value, [CallerMemberName] string name = null) { if (Equals(field, value)) return; field = value; PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name)); }
    // Mono's CurrencyManager hands an item's PropertyChanged on to its bindings and CurrentItemChanged only while the item is an IEditableObject being edited; no edit is undone here.
    void IEditableObject.BeginEdit() { }
    void IEditableObject.EndEdit() { }
    void IEditableObject.CancelEdit() { }
    /// <summary>
    /// The database fills this identity on insert. Until then a new header's Id is 0, and that 0 is
    /// what any association setter copies into a child's key if it runs before the insert.
    /// </summary>
    int _id; [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get { return _id; } set { Set(ref _id, value); } }
    int? _interactionId; [Column(DbType = "Int")] public int? InteractionId { get { return _interactionId; } set { Set(ref _interactionId, value); } }
    string _documentNumber; [Column(DbType = "NVarChar(50)")] public string DocumentNumber { get { return _documentNumber; } set { Set(ref _documentNumber, value); } }
    DateTime? _documentDate; [Column(DbType = "DateTime")] public DateTime? DocumentDate { get { return _documentDate; } set { Set(ref _documentDate, value); } }
    string _customerName; [Column(DbType = "NVarChar(255)")] public string CustomerName { get { return _customerName; } set { Set(ref _customerName, value); } }
    /// <summary>
    /// StatusId and DocumentTypeId are plain integers with no association declared here, so nothing
    /// in this code checks them against another table.
    /// </summary>
    int _statusId; [Column(DbType = "Int NOT NULL")] public int StatusId { get { return _statusId; } set { Set(ref _statusId, value); } }
    int _documentTypeId; [Column(DbType = "Int NOT NULL")] public int DocumentTypeId { get { return _documentTypeId; } set { Set(ref _documentTypeId, value); } }
    string _purchaseOrderNumber; [Column(DbType = "NVarChar(50)")] public string PurchaseOrderNumber { get { return _purchaseOrderNumber; } set { Set(ref _purchaseOrderNumber, value); } }
    string _serviceItemPlate; [Column(DbType = "NVarChar(50)")] public string ServiceItemPlate { get { return _serviceItemPlate; } set { Set(ref _serviceItemPlate, value); } }
    string _voidReason; [Column(DbType = "NVarChar(255)")] public string VoidReason { get { return _voidReason; } set { Set(ref _voidReason, value); } }
    /// <summary>
    /// UpdateCheck.Never leaves Notes out of the optimistic-concurrency comparison that LINQ to SQL
    /// makes on update. A change made elsewhere to the notes alone therefore does not make a save
    /// fail with a conflict; the other columns keep the default check.
    /// </summary>
    string _notes; [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get { return _notes; } set { Set(ref _notes, value); } }
    bool _overrideShopSupplies; [Column(DbType = "Bit NOT NULL")] public bool OverrideShopSupplies { get { return _overrideShopSupplies; } set { Set(ref _overrideShopSupplies, value); } }
    bool _printNotes; [Column(DbType = "Bit NOT NULL")] public bool PrintNotes { get { return _printNotes; } set { Set(ref _printNotes, value); } }
    string _melriVio; [Column(DbType = "NVarChar(50)")] public string MelriVio { get { return _melriVio; } set { Set(ref _melriVio, value); } }
    /// <summary>
    /// Money columns map to decimal, and the NOT NULL money and bit columns are non-nullable in C#,
    /// so a new header starts with every total at 0 and every flag false.
    /// </summary>
    decimal _tax1; [Column(DbType = "Money NOT NULL")] public decimal Tax1 { get { return _tax1; } set { Set(ref _tax1, value); } }
    decimal _tax2; [Column(DbType = "Money NOT NULL")] public decimal Tax2 { get { return _tax2; } set { Set(ref _tax2, value); } }
    decimal _totalDiscount; [Column(DbType = "Money NOT NULL")] public decimal TotalDiscount { get { return _totalDiscount; } set { Set(ref _totalDiscount, value); } }
    decimal _total; [Column(DbType = "Money NOT NULL")] public decimal Total { get { return _total; } set { Set(ref _total, value); } }
    decimal _totalOther; [Column(DbType = "Money NOT NULL")] public decimal TotalOther { get { return _totalOther; } set { Set(ref _totalOther, value); } }
    decimal _totalService; [Column(DbType = "Money NOT NULL")] public decimal TotalService { get { return _totalService; } set { Set(ref _totalService, value); } }
    decimal _totalShopSupplies; [Column(DbType = "Money NOT NULL")] public decimal TotalShopSupplies { get { return _totalShopSupplies; } set { Set(ref _totalShopSupplies, value); } }
    decimal _totalStock; [Column(DbType = "Money NOT NULL")] public decimal TotalStock { get { return _totalStock; } set { Set(ref _totalStock, value); } }
    decimal _subTotal; [Column(DbType = "Money NOT NULL")] public decimal SubTotal { get { return _subTotal; } set { Set(ref _subTotal, value); } }
    int? _documentLinkId; [Column(DbType = "Int")] public int? DocumentLinkId { get { return _documentLinkId; } set { Set(ref _documentLinkId, value); } }
    int _siteId; [Column(DbType = "Int NOT NULL")] public int SiteId { get { return _siteId; } set { Set(ref _siteId, value); } }
    /// <summary>
    /// Points at an OrderDetailCustomer row rather than at a customer. That row in turn references
    /// the Customer, so the header reaches its customer in two steps.
    /// </summary>
    int _orderDetailCustomerId; [Column(DbType = "Int NOT NULL")] public int OrderDetailCustomerId { get { return _orderDetailCustomerId; } set { Set(ref _orderDetailCustomerId, value); } }
    /// <summary>
    /// Nullable, unlike OrderDetailCustomerId, so a header may exist with no service item.
    /// </summary>
    int? _orderDetailServiceItemId; [Column(DbType = "Int")] public int? OrderDetailServiceItemId { get { return _orderDetailServiceItemId; } set { Set(ref _orderDetailServiceItemId, value); } }
    int? _resourceScheduleId; [Column(DbType = "Int")] public int? ResourceScheduleId { get { return _resourceScheduleId; } set { Set(ref _resourceScheduleId, value); } }
    int? _technicianId; [Column(DbType = "Int")] public int? TechnicianId { get { return _technicianId; } set { Set(ref _technicianId, value); } }
    string _customField1; [Column(DbType = "NVarChar(100)")] public string CustomField1 { get { return _customField1; } set { Set(ref _customField1, value); } }
    string _customField2; [Column(DbType = "NVarChar(100)")] public string CustomField2 { get { return _customField2; } set { Set(ref _customField2, value); } }
    string _customField3; [Column(DbType = "NVarChar(100)")] public string CustomField3 { get { return _customField3; } set { Set(ref _customField3, value); } }
    string _customField4; [Column(DbType = "NVarChar(100)")] public string CustomField4 { get { return _customField4; } set { Set(ref _customField4, value); } }
    string _customField5; [Column(DbType = "NVarChar(100)")] public string CustomField5 { get { return _customField5; } set { Set(ref _customField5, value); } }
    EntityRef<Site> _Site;
    /// <summary>
    /// The setter proceeds only when Link.Set returns true. It passes no detach callback and adds
    /// nothing to a collection on Site, so this link is kept on the header side only. SiteId gets
    /// the new site's Id, or 0 when the site is cleared, since the column cannot hold null.
    /// </summary>
    [Association(Name = "Site_OrderHeader", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntityRef<Interaction> _Interaction;
    /// <summary>
    /// Unlike Site, this link also maintains the interaction's OrderHeaders. The callback given to
    /// Link.Set removes this header from the OrderHeaders of the interaction it is handed. A new
    /// non-null interaction gets the header added before InteractionId takes its Id, and clearing
    /// it sets InteractionId to null.
    /// </summary>
    [Association(Name = "Interaction_OrderHeader", Storage = "_Interaction", ThisKey = "InteractionId", OtherKey = "Id", IsForeignKey = true)]
    public Interaction Interaction { get { return _Interaction.Entity; } set { if (Link.Set(ref _Interaction, value, p => p.OrderHeaders.Remove(this))) { if (value != null) { value.OrderHeaders.Add(this); InteractionId = value.Id; } else InteractionId = null; } } }
    EntityRef<OrderDetailServiceItem> _OrderDetailServiceItem;
    [Association(Name = "OrderDetailServiceItem_OrderHeader", Storage = "_OrderDetailServiceItem", ThisKey = "OrderDetailServiceItemId", OtherKey = "Id", IsForeignKey = true)]
    public OrderDetailServiceItem OrderDetailServiceItem { get { return _OrderDetailServiceItem.Entity; } set { if (Link.Set(ref _OrderDetailServiceItem, value, null)) { if (value != null) { OrderDetailServiceItemId = value.Id; } else OrderDetailServiceItemId = null; } } }
    EntityRef<OrderDetailCustomer> _OrderDetailCustomer;
    /// <summary>
    /// One-sided like Site. Because the key is non-nullable, clearing this reference writes 0
    /// rather than null.
    /// </summary>
    [Association(Name = "OrderDetailCustomer_OrderHeader", Storage = "_OrderDetailCustomer", ThisKey = "OrderDetailCustomerId", OtherKey = "Id", IsForeignKey = true)]
    public OrderDetailCustomer OrderDetailCustomer { get { return _OrderDetailCustomer.Entity; } set { if (Link.Set(ref _OrderDetailCustomer, value, null)) { if (value != null) { OrderDetailCustomerId = value.Id; } else OrderDetailCustomerId = 0; } } }
    EntityRef<ResourceSchedule> _ResourceSchedule;
    [Association(Name = "ResourceSchedule_OrderHeader", Storage = "_ResourceSchedule", ThisKey = "ResourceScheduleId", OtherKey = "Id", IsForeignKey = true)]
    public ResourceSchedule ResourceSchedule { get { return _ResourceSchedule.Entity; } set { if (Link.Set(ref _ResourceSchedule, value, null)) { if (value != null) { ResourceScheduleId = value.Id; } else ResourceScheduleId = null; } } }
    EntityRef<Technician> _Technician;
    /// <summary>
    /// Same two-sided pattern as Interaction, against the technician's OrderHeaders. Each line item
    /// holds its own TechnicianId, set through separate collections on Technician, so a line can
    /// name a different technician than its order.
    /// </summary>
    [Association(Name = "Technician_OrderHeader", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderHeaders.Remove(this))) { if (value != null) { value.OrderHeaders.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
    EntitySet<OrderCheckoutDetail> _OrderCheckoutDetails;
    /// <summary>
    /// The setter copies the given items into the existing set through Assign instead of replacing
    /// the field. This keeps the constructor's callbacks attached to the set that LINQ to SQL reads
    /// through Storage.
    /// </summary>
    [Association(Name = "OrderHeader_OrderCheckoutDetail", Storage = "_OrderCheckoutDetails", ThisKey = "Id", OtherKey = "OrderHeaderId")]
    public EntitySet<OrderCheckoutDetail> OrderCheckoutDetails { get { return _OrderCheckoutDetails; } set { _OrderCheckoutDetails.Assign(value); } }
    EntitySet<TransactionArHeader> _TransactionArHeaders;
    /// <summary>
    /// Same Assign rule. A receivable header removed from this set keeps existing with a null
    /// OrderHeaderId, because that key is nullable.
    /// </summary>
    [Association(Name = "OrderHeader_TransactionArHeader", Storage = "_TransactionArHeaders", ThisKey = "Id", OtherKey = "OrderHeaderId")]
    public EntitySet<TransactionArHeader> TransactionArHeaders { get { return _TransactionArHeaders; } set { _TransactionArHeaders.Assign(value); } }
  }

  [Table(Name = "OrderDetailCustomer")]
  public partial class OrderDetailCustomer
  {
    /// <summary>
    /// Holds the customer reference for one header. Its columns are auto-properties that raise no
    /// change notification, so bound controls see no update when they change.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int CustomerId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    EntityRef<Customer> _Customer;
    /// <summary>
    /// Keeps the customer's OrderDetailCustomers in step. The callback removes this row from the
    /// set of the customer it is handed, and a new customer gets the row added. CustomerId takes
    /// that customer's Id, or 0 when the customer is cleared.
    /// </summary>
    [Association(Name = "Customer_OrderDetailCustomer", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.OrderDetailCustomers.Remove(this))) { if (value != null) { value.OrderDetailCustomers.Add(this); CustomerId = value.Id; } else CustomerId = 0; } } }
  }

  [Table(Name = "OrderDetailServiceItems")]
  public partial class OrderDetailServiceItem
  {
    [Column(DbType = "Int NOT NULL")] public int ServiceItemId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int Counter { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    EntityRef<ServiceItem> _ServiceItem;
    /// <summary>
    /// One-sided: no callback and no collection update on ServiceItem. Clearing the link writes 0
    /// into the non-nullable ServiceItemId.
    /// </summary>
    [Association(Name = "ServiceItem_OrderDetailServiceItem", Storage = "_ServiceItem", ThisKey = "ServiceItemId", OtherKey = "Id", IsForeignKey = true)]
    public ServiceItem ServiceItem { get { return _ServiceItem.Entity; } set { if (Link.Set(ref _ServiceItem, value, null)) { if (value != null) { ServiceItemId = value.Id; } else ServiceItemId = 0; } } }
  }

  [Table(Name = "OrderDetailNeedAttention")]
  public partial class OrderDetailNeedAttention : ISortOrder
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// Ties each attention item to a header, but OrderHeader declares no set of them. The link is
    /// set from this side only, and the items are reached through this key.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowAlert { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Comment { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Ignore { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PrintOnOrder { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Resolved { get; set; }
    /// <summary>
    /// A NOT NULL integer, so new rows start at 0 until a caller numbers them; nothing here assigns
    /// it.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    EntityRef<OrderHeader> _OrderHeader;
    /// <summary>
    /// One-sided. Clearing the header writes 0 into OrderHeaderId because the column is
    /// non-nullable.
    /// </summary>
    [Association(Name = "OrderHeader_OrderDetailNeedAttention", Storage = "_OrderHeader", ThisKey = "OrderHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public OrderHeader OrderHeader { get { return _OrderHeader.Entity; } set { if (Link.Set(ref _OrderHeader, value, null)) { if (value != null) { OrderHeaderId = value.Id; } else OrderHeaderId = 0; } } }
  }

  [Table(Name = "OrderDetailServiceLabour")]
  public partial class OrderDetailServiceLabour : ISortOrder, ILineItem
  {
    /// <summary>
    /// One labour line on an order. LineTotal and Cost are columns of their own and are not derived
    /// from Units, Price or DiscountPercent in this class, so each keeps whatever was last assigned
    /// until a caller recomputes it.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Int")] public int LabourItemId { get; set; }
    [Column(DbType = "Int")] public int? LabourSubItemId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    /// <summary>
    /// Units and DiscountPercent are Float columns held as double, while Price and LineTotal are
    /// Money columns held as decimal. Any calculation mixing them needs an explicit cast, since C#
    /// has no implicit conversion between double and decimal.
    /// </summary>
    [Column(DbType = "Float NOT NULL")] public double Units { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Price { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DiscountPercent { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal LineTotal { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Cost { get; set; }
    /// <summary>
    /// Per-line tax and shop-supply flags stored beside the header's Tax1, Tax2 and
    /// TotalShopSupplies amounts; no code here ties the flags to those amounts.
    /// </summary>
    [Column(DbType = "Bit NOT NULL")] public bool Tax1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShopSupplies { get; set; }
    [Column(DbType = "Int")] public int? RootID { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    EntityRef<LabourItem> _LabourItem;
    /// <summary>
    /// A new labour item gets this line added to its OrderDetailServiceLabours, and the callback
    /// removes the line from the set of the item it is handed. Clearing the link writes 0 into the
    /// non-nullable LabourItemId.
    /// </summary>
    [Association(Name = "LabourItem_OrderDetailServiceLabour", Storage = "_LabourItem", ThisKey = "LabourItemId", OtherKey = "Id", IsForeignKey = true)]
    public LabourItem LabourItem { get { return _LabourItem.Entity; } set { if (Link.Set(ref _LabourItem, value, p => p.OrderDetailServiceLabours.Remove(this))) { if (value != null) { value.OrderDetailServiceLabours.Add(this); LabourItemId = value.Id; } else LabourItemId = 0; } } }
    EntityRef<LabourSubItem> _LabourSubItem;
    /// <summary>
    /// Same two-sided pattern, but the key is nullable, so clearing the sub-item sets
    /// LabourSubItemId to null.
    /// </summary>
    [Association(Name = "LabourSubItem_OrderDetailServiceLabour", Storage = "_LabourSubItem", ThisKey = "LabourSubItemId", OtherKey = "Id", IsForeignKey = true)]
    public LabourSubItem LabourSubItem { get { return _LabourSubItem.Entity; } set { if (Link.Set(ref _LabourSubItem, value, p => p.OrderDetailServiceLabours.Remove(this))) { if (value != null) { value.OrderDetailServiceLabours.Add(this); LabourSubItemId = value.Id; } else LabourSubItemId = null; } } }
    EntityRef<SalesCategory> _SalesCategory;
    /// <summary>
    /// One-sided: no callback and no collection update. Clearing the category writes 0.
    /// </summary>
    [Association(Name = "SalesCategory_OrderDetailServiceLabour", Storage = "_SalesCategory", ThisKey = "SalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory SalesCategory { get { return _SalesCategory.Entity; } set { if (Link.Set(ref _SalesCategory, value, null)) { if (value != null) { SalesCategoryId = value.Id; } else SalesCategoryId = 0; } } }
    EntityRef<Technician> _Technician;
    /// <summary>
    /// Uses the technician's OrderDetailServiceLabours, separate from the OrderHeaders set used by
    /// the header's own Technician link.
    /// </summary>
    [Association(Name = "Technician_OrderDetailServiceLabour", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderDetailServiceLabours.Remove(this))) { if (value != null) { value.OrderDetailServiceLabours.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "OrderDetailStockItems")]
  public partial class OrderDetailStockItem : ISortOrder, ILineItem
  {
    /// <summary>
    /// One stock line on an order. StockItemId is nullable, so a line may carry a description and
    /// price with no stock item behind it.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Int")] public int? StockItemId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Float NOT NULL")] public double Units { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Price { get; set; }
    /// <summary>
    /// As with labour, LineTotal and Cost are stored values that nothing in this class derives from
    /// Units, Price or DiscountPercent.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal LineTotal { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Cost { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DiscountPercent { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShopSupplies { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2 { get; set; }
    EntityRef<StockItem> _StockItem;
    /// <summary>
    /// Clearing the stock item sets StockItemId to null. The callback drops this line from the
    /// OrderDetailStockItems of the item it is handed, and a new item gets the line added.
    /// </summary>
    [Association(Name = "StockItem_OrderDetailStockItem", Storage = "_StockItem", ThisKey = "StockItemId", OtherKey = "Id", IsForeignKey = true)]
    public StockItem StockItem { get { return _StockItem.Entity; } set { if (Link.Set(ref _StockItem, value, p => p.OrderDetailStockItems.Remove(this))) { if (value != null) { value.OrderDetailStockItems.Add(this); StockItemId = value.Id; } else StockItemId = null; } } }
    EntityRef<Technician> _Technician;
    [Association(Name = "Technician_OrderDetailStockItem", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderDetailStockItems.Remove(this))) { if (value != null) { value.OrderDetailStockItems.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "OrderDetailOtherItems")]
  public partial class OrderDetailOtherItem : ISortOrder, ILineItem
  {
    /// <summary>
    /// Same columns as the stock line, with OtherItem in place of StockItem. LINQ to SQL maps each
    /// property by its attribute, so the different declaration order has no effect.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Int")] public int? OtherItemId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Float NOT NULL")] public double Units { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Price { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal LineTotal { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Cost { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DiscountPercent { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShopSupplies { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2 { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    EntityRef<OtherItem> _OtherItem;
    /// <summary>
    /// Two-sided like StockItem. Clearing the link sets OtherItemId to null and updates
    /// OrderDetailOtherItems on both the old and the new item.
    /// </summary>
    [Association(Name = "OtherItem_OrderDetailOtherItem", Storage = "_OtherItem", ThisKey = "OtherItemId", OtherKey = "Id", IsForeignKey = true)]
    public OtherItem OtherItem { get { return _OtherItem.Entity; } set { if (Link.Set(ref _OtherItem, value, p => p.OrderDetailOtherItems.Remove(this))) { if (value != null) { value.OrderDetailOtherItems.Add(this); OtherItemId = value.Id; } else OtherItemId = null; } } }
    EntityRef<Technician> _Technician;
    [Association(Name = "Technician_OrderDetailOtherItem", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderDetailOtherItems.Remove(this))) { if (value != null) { value.OrderDetailOtherItems.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "OrderCheckoutDetail")]
  public partial class OrderCheckoutDetail
  {
    /// <summary>
    /// One payment recorded against an order. OrderHeaderId is NOT NULL, so a payment detached from
    /// its header carries 0 in that key.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime CheckoutDate { get; set; }
    [Column(DbType = "Int NOT NULL")] public int PaymentTypeId { get; set; }
    /// <summary>
    /// PaymentTypeId and OriginalPaymentTypeId are plain columns with no association here, so their
    /// PaymentType rows are matched by Id only through queries.
    /// </summary>
    [Column(DbType = "Int")] public int? OriginalPaymentTypeId { get; set; }
    [Column(DbType = "Int")] public int? CreditCardId { get; set; }
    [Column(DbType = "Int")] public int? CustomerId { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    /// <summary>
    /// ServiceItemId and UpgradeId are nullable plain columns with no association declared, so
    /// setting them updates no navigation property.
    /// </summary>
    [Column(DbType = "Int")] public int? ServiceItemId { get; set; }
    [Column(DbType = "Int")] public int? UpgradeId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    EntityRef<Customer> _Customer;
    /// <summary>
    /// The customer is optional on a payment. Clearing it sets CustomerId to null, and the callback
    /// removes the payment from the OrderCheckoutDetails of the customer it is handed.
    /// </summary>
    [Association(Name = "Customer_OrderCheckoutDetail", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.OrderCheckoutDetails.Remove(this))) { if (value != null) { value.OrderCheckoutDetails.Add(this); CustomerId = value.Id; } else CustomerId = null; } } }
    EntityRef<OrderHeader> _OrderHeader;
    /// <summary>
    /// Works with OrderHeader's constructor callbacks, so a payment can be attached from either
    /// side. Setting this property adds the payment to the header's set, and adding it to that set
    /// sets this property.
    /// </summary>
    [Association(Name = "OrderHeader_OrderCheckoutDetail", Storage = "_OrderHeader", ThisKey = "OrderHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public OrderHeader OrderHeader { get { return _OrderHeader.Entity; } set { if (Link.Set(ref _OrderHeader, value, p => p.OrderCheckoutDetails.Remove(this))) { if (value != null) { value.OrderCheckoutDetails.Add(this); OrderHeaderId = value.Id; } else OrderHeaderId = 0; } } }
    EntityRef<CreditCard> _CreditCard;
    /// <summary>
    /// Optional card link. Clearing it sets CreditCardId to null and updates the card's
    /// OrderCheckoutDetails on both sides.
    /// </summary>
    [Association(Name = "CreditCard_OrderCheckoutDetail", Storage = "_CreditCard", ThisKey = "CreditCardId", OtherKey = "Id", IsForeignKey = true)]
    public CreditCard CreditCard { get { return _CreditCard.Entity; } set { if (Link.Set(ref _CreditCard, value, p => p.OrderCheckoutDetails.Remove(this))) { if (value != null) { value.OrderCheckoutDetails.Add(this); CreditCardId = value.Id; } else CreditCardId = null; } } }
  }

  [Table(Name = "TransactionArHeader")]
  public partial class TransactionArHeader
  {
    /// <summary>
    /// Wired like OrderHeader's sets. Adding a detail sets its TransactionArHeader to this header;
    /// removing one clears it, which writes 0 into the detail's non-nullable TransactionArHeaderId.
    /// </summary>
    public TransactionArHeader() { _TransactionArDetails = new EntitySet<TransactionArDetail>(c => c.TransactionArHeader = this, c => c.TransactionArHeader = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "Int")] public int? CreditCardId { get; set; }
    /// <summary>
    /// Amount and CurrentBalance are separate stored Money columns. Nothing here derives the
    /// balance from the details, so it changes only when a caller assigns it.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal CurrentBalance { get; set; }
    [Column(DbType = "Int NOT NULL")] public int PaymentTypeId { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string SubLedger { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime TransactionDate { get; set; }
    [Column(DbType = "Int NOT NULL")] public int TransactionTypeId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int CustomerId { get; set; }
    /// <summary>
    /// Nullable, so a receivable header can stand without an order. Clearing OrderHeader, or
    /// removing this header from the order's TransactionArHeaders, sets it to null.
    /// </summary>
    [Column(DbType = "Int")] public int? OrderHeaderId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string ReceiptNumber { get; set; }
    EntityRef<Customer> _Customer;
    /// <summary>
    /// Unlike on OrderCheckoutDetail, the customer key here is non-nullable, so clearing the
    /// customer writes 0.
    /// </summary>
    [Association(Name = "Customer_TransactionArHeader", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.TransactionArHeaders.Remove(this))) { if (value != null) { value.TransactionArHeaders.Add(this); CustomerId = value.Id; } else CustomerId = 0; } } }
    EntityRef<OrderHeader> _OrderHeader;
    /// <summary>
    /// Paired with OrderHeader's TransactionArHeaders callbacks in the same way as a payment's
    /// OrderHeader link.
    /// </summary>
    [Association(Name = "OrderHeader_TransactionArHeader", Storage = "_OrderHeader", ThisKey = "OrderHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public OrderHeader OrderHeader { get { return _OrderHeader.Entity; } set { if (Link.Set(ref _OrderHeader, value, p => p.TransactionArHeaders.Remove(this))) { if (value != null) { value.TransactionArHeaders.Add(this); OrderHeaderId = value.Id; } else OrderHeaderId = null; } } }
    EntityRef<CreditCard> _CreditCard;
    [Association(Name = "CreditCard_TransactionArHeader", Storage = "_CreditCard", ThisKey = "CreditCardId", OtherKey = "Id", IsForeignKey = true)]
    public CreditCard CreditCard { get { return _CreditCard.Entity; } set { if (Link.Set(ref _CreditCard, value, p => p.TransactionArHeaders.Remove(this))) { if (value != null) { value.TransactionArHeaders.Add(this); CreditCardId = value.Id; } else CreditCardId = null; } } }
    EntitySet<TransactionArDetail> _TransactionArDetails;
    /// <summary>
    /// The same Assign rule as OrderHeader's collections keeps the constructor's callbacks on the
    /// live set.
    /// </summary>
    [Association(Name = "TransactionArHeader_TransactionArDetail", Storage = "_TransactionArDetails", ThisKey = "Id", OtherKey = "TransactionArHeaderId")]
    public EntitySet<TransactionArDetail> TransactionArDetails { get { return _TransactionArDetails; } set { _TransactionArDetails.Assign(value); } }
  }

  [Table(Name = "TransactionArDetail")]
  public partial class TransactionArDetail
  {
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    /// <summary>
    /// This OrderHeaderId and RelatedTransactionArHeaderId are plain nullable columns with no
    /// association declared, so setting them changes no navigation property or collection.
    /// </summary>
    [Column(DbType = "Int")] public int? OrderHeaderId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime TransactionDate { get; set; }
    [Column(DbType = "Int NOT NULL")] public int TransactionTypeId { get; set; }
    [Column(DbType = "Int")] public int? RelatedTransactionArHeaderId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int TransactionArHeaderId { get; set; }
    EntityRef<TransactionArHeader> _TransactionArHeader;
    /// <summary>
    /// A new parent gets this detail added to its TransactionArDetails. Clearing the parent writes
    /// 0 because TransactionArHeaderId is non-nullable.
    /// </summary>
    [Association(Name = "TransactionArHeader_TransactionArDetail", Storage = "_TransactionArHeader", ThisKey = "TransactionArHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public TransactionArHeader TransactionArHeader { get { return _TransactionArHeader.Entity; } set { if (Link.Set(ref _TransactionArHeader, value, p => p.TransactionArDetails.Remove(this))) { if (value != null) { value.TransactionArDetails.Add(this); TransactionArHeaderId = value.Id; } else TransactionArHeaderId = 0; } } }
  }

  [Table(Name = "TransactionTypes")]
  public partial class TransactionType
  {
    /// <summary>
    /// A lookup row scoped to a site by SiteId. Inactive and IsSystem are stored flags that nothing
    /// here interprets.
    /// </summary>
    [Column(DbType = "NVarChar(255)")] public string FriendlyName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
    /// <summary>
    /// Two-sided link: the type is added to the site's TransactionTypes and removed from the set of
    /// the site passed to the callback. Clearing the site writes 0 into the non-nullable SiteId.
    /// </summary>
    [Association(Name = "Site_TransactionType", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.TransactionTypes.Remove(this))) { if (value != null) { value.TransactionTypes.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "PaymentTypes")]
  public partial class PaymentType
  {
    [Column(DbType = "NVarChar(255)")] public string FriendlyName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
    /// <summary>
    /// Same pattern as TransactionType, using the site's PaymentTypes set.
    /// </summary>
    [Association(Name = "Site_PaymentType", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.PaymentTypes.Remove(this))) { if (value != null) { value.PaymentTypes.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }
}
