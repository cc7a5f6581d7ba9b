using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace MelriVio.Data
{
  [Table(Name = "OrderHeader")]
  public partial class OrderHeader : IEntity
  {
    public OrderHeader() { _OrderCheckoutDetails = new EntitySet<OrderCheckoutDetail>(c => c.OrderHeader = this, c => c.OrderHeader = null); _TransactionArHeaders = new EntitySet<TransactionArHeader>(c => c.OrderHeader = this, c => c.OrderHeader = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int")] public int? InteractionId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string DocumentNumber { get; set; }
    [Column(DbType = "DateTime")] public DateTime? DocumentDate { get; set; }
    [Column(DbType = "NVarChar(255)")] public string CustomerName { get; set; }
    [Column(DbType = "Int NOT NULL")] public int StatusId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int DocumentTypeId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string PurchaseOrderNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string ServiceItemPlate { get; set; }
    [Column(DbType = "NVarChar(255)")] public string VoidReason { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OverrideShopSupplies { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PrintNotes { get; set; }
    [Column(DbType = "NVarChar(50)")] public string MelriVio { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Tax1 { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Tax2 { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal TotalDiscount { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Total { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal TotalOther { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal TotalService { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal TotalShopSupplies { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal TotalStock { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal SubTotal { get; set; }
    [Column(DbType = "Int")] public int? DocumentLinkId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderDetailCustomerId { get; set; }
    [Column(DbType = "Int")] public int? OrderDetailServiceItemId { get; set; }
    [Column(DbType = "Int")] public int? ResourceScheduleId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField1 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField2 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField3 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField4 { get; set; }
    [Column(DbType = "NVarChar(100)")] public string CustomField5 { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_OrderHeader", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntityRef<Interaction> _Interaction;
    [Association(Name = "Interaction_OrderHeader", Storage = "_Interaction", ThisKey = "InteractionId", OtherKey = "Id", IsForeignKey = true)]
    public Interaction Interaction { get { return _Interaction.Entity; } set { if (Link.Set(ref _Interaction, value, p => p.OrderHeaders.Remove(this))) { if (value != null) { value.OrderHeaders.Add(this); InteractionId = value.Id; } else InteractionId = null; } } }
    EntityRef<OrderDetailServiceItem> _OrderDetailServiceItem;
    [Association(Name = "OrderDetailServiceItem_OrderHeader", Storage = "_OrderDetailServiceItem", ThisKey = "OrderDetailServiceItemId", OtherKey = "Id", IsForeignKey = true)]
    public OrderDetailServiceItem OrderDetailServiceItem { get { return _OrderDetailServiceItem.Entity; } set { if (Link.Set(ref _OrderDetailServiceItem, value, null)) { if (value != null) { OrderDetailServiceItemId = value.Id; } else OrderDetailServiceItemId = null; } } }
    EntityRef<OrderDetailCustomer> _OrderDetailCustomer;
    [Association(Name = "OrderDetailCustomer_OrderHeader", Storage = "_OrderDetailCustomer", ThisKey = "OrderDetailCustomerId", OtherKey = "Id", IsForeignKey = true)]
    public OrderDetailCustomer OrderDetailCustomer { get { return _OrderDetailCustomer.Entity; } set { if (Link.Set(ref _OrderDetailCustomer, value, null)) { if (value != null) { OrderDetailCustomerId = value.Id; } else OrderDetailCustomerId = 0; } } }
    EntityRef<ResourceSchedule> _ResourceSchedule;
    [Association(Name = "ResourceSchedule_OrderHeader", Storage = "_ResourceSchedule", ThisKey = "ResourceScheduleId", OtherKey = "Id", IsForeignKey = true)]
    public ResourceSchedule ResourceSchedule { get { return _ResourceSchedule.Entity; } set { if (Link.Set(ref _ResourceSchedule, value, null)) { if (value != null) { ResourceScheduleId = value.Id; } else ResourceScheduleId = null; } } }
    EntityRef<Technician> _Technician;
    [Association(Name = "Technician_OrderHeader", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderHeaders.Remove(this))) { if (value != null) { value.OrderHeaders.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
    EntitySet<OrderCheckoutDetail> _OrderCheckoutDetails;
    [Association(Name = "OrderHeader_OrderCheckoutDetail", Storage = "_OrderCheckoutDetails", ThisKey = "Id", OtherKey = "OrderHeaderId")]
    public EntitySet<OrderCheckoutDetail> OrderCheckoutDetails { get { return _OrderCheckoutDetails; } set { _OrderCheckoutDetails.Assign(value); } }
    EntitySet<TransactionArHeader> _TransactionArHeaders;
    [Association(Name = "OrderHeader_TransactionArHeader", Storage = "_TransactionArHeaders", ThisKey = "Id", OtherKey = "OrderHeaderId")]
    public EntitySet<TransactionArHeader> TransactionArHeaders { get { return _TransactionArHeaders; } set { _TransactionArHeaders.Assign(value); } }
  }

  [Table(Name = "OrderDetailCustomer")]
  public partial class OrderDetailCustomer
  {
    [Column(DbType = "Int NOT NULL")] public int CustomerId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    EntityRef<Customer> _Customer;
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
    [Association(Name = "ServiceItem_OrderDetailServiceItem", Storage = "_ServiceItem", ThisKey = "ServiceItemId", OtherKey = "Id", IsForeignKey = true)]
    public ServiceItem ServiceItem { get { return _ServiceItem.Entity; } set { if (Link.Set(ref _ServiceItem, value, null)) { if (value != null) { ServiceItemId = value.Id; } else ServiceItemId = 0; } } }
  }

  [Table(Name = "OrderDetailNeedAttention")]
  public partial class OrderDetailNeedAttention : ISortOrder
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowAlert { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Comment { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Ignore { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PrintOnOrder { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Resolved { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    EntityRef<OrderHeader> _OrderHeader;
    [Association(Name = "OrderHeader_OrderDetailNeedAttention", Storage = "_OrderHeader", ThisKey = "OrderHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public OrderHeader OrderHeader { get { return _OrderHeader.Entity; } set { if (Link.Set(ref _OrderHeader, value, null)) { if (value != null) { OrderHeaderId = value.Id; } else OrderHeaderId = 0; } } }
  }

  [Table(Name = "OrderDetailServiceLabour")]
  public partial class OrderDetailServiceLabour : ISortOrder, ILineItem
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Int")] public int? LabourItemId { get; set; }
    [Column(DbType = "Int")] public int? LabourSubItemId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Float NOT NULL")] public double Units { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Price { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DiscountPercent { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal LineTotal { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Cost { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShopSupplies { get; set; }
    [Column(DbType = "Int")] public int? RootID { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    EntityRef<LabourItem> _LabourItem;
    [Association(Name = "LabourItem_OrderDetailServiceLabour", Storage = "_LabourItem", ThisKey = "LabourItemId", OtherKey = "Id", IsForeignKey = true)]
    public LabourItem LabourItem { get { return _LabourItem.Entity; } set { if (Link.Set(ref _LabourItem, value, p => p.OrderDetailServiceLabours.Remove(this))) { if (value != null) { value.OrderDetailServiceLabours.Add(this); LabourItemId = value.Id; } else LabourItemId = null; } } }
    EntityRef<LabourSubItem> _LabourSubItem;
    [Association(Name = "LabourSubItem_OrderDetailServiceLabour", Storage = "_LabourSubItem", ThisKey = "LabourSubItemId", OtherKey = "Id", IsForeignKey = true)]
    public LabourSubItem LabourSubItem { get { return _LabourSubItem.Entity; } set { if (Link.Set(ref _LabourSubItem, value, p => p.OrderDetailServiceLabours.Remove(this))) { if (value != null) { value.OrderDetailServiceLabours.Add(this); LabourSubItemId = value.Id; } else LabourSubItemId = null; } } }
    EntityRef<SalesCategory> _SalesCategory;
    [Association(Name = "SalesCategory_OrderDetailServiceLabour", Storage = "_SalesCategory", ThisKey = "SalesCategoryId", OtherKey = "Id", IsForeignKey = true)]
    public SalesCategory SalesCategory { get { return _SalesCategory.Entity; } set { if (Link.Set(ref _SalesCategory, value, null)) { if (value != null) { SalesCategoryId = value.Id; } else SalesCategoryId = 0; } } }
    EntityRef<Technician> _Technician;
    [Association(Name = "Technician_OrderDetailServiceLabour", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderDetailServiceLabours.Remove(this))) { if (value != null) { value.OrderDetailServiceLabours.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "OrderDetailStockItems")]
  public partial class OrderDetailStockItem : ISortOrder, ILineItem
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    [Column(DbType = "Int")] public int? StockItemId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SalesCategoryId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Description { get; set; }
    [Column(DbType = "Float NOT NULL")] public double Units { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Price { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal LineTotal { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Cost { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SortOrder { get; set; }
    [Column(DbType = "Float NOT NULL")] public double DiscountPercent { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShopSupplies { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2 { get; set; }
    EntityRef<StockItem> _StockItem;
    [Association(Name = "StockItem_OrderDetailStockItem", Storage = "_StockItem", ThisKey = "StockItemId", OtherKey = "Id", IsForeignKey = true)]
    public StockItem StockItem { get { return _StockItem.Entity; } set { if (Link.Set(ref _StockItem, value, p => p.OrderDetailStockItems.Remove(this))) { if (value != null) { value.OrderDetailStockItems.Add(this); StockItemId = value.Id; } else StockItemId = null; } } }
    EntityRef<Technician> _Technician;
    [Association(Name = "Technician_OrderDetailStockItem", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderDetailStockItems.Remove(this))) { if (value != null) { value.OrderDetailStockItems.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "OrderDetailOtherItems")]
  public partial class OrderDetailOtherItem : ISortOrder, ILineItem
  {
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
    [Association(Name = "OtherItem_OrderDetailOtherItem", Storage = "_OtherItem", ThisKey = "OtherItemId", OtherKey = "Id", IsForeignKey = true)]
    public OtherItem OtherItem { get { return _OtherItem.Entity; } set { if (Link.Set(ref _OtherItem, value, p => p.OrderDetailOtherItems.Remove(this))) { if (value != null) { value.OrderDetailOtherItems.Add(this); OtherItemId = value.Id; } else OtherItemId = null; } } }
    EntityRef<Technician> _Technician;
    [Association(Name = "Technician_OrderDetailOtherItem", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.OrderDetailOtherItems.Remove(this))) { if (value != null) { value.OrderDetailOtherItems.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "OrderCheckoutDetail")]
  public partial class OrderCheckoutDetail
  {
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime CheckoutDate { get; set; }
    [Column(DbType = "Int NOT NULL")] public int PaymentTypeId { get; set; }
    [Column(DbType = "Int")] public int? OriginalPaymentTypeId { get; set; }
    [Column(DbType = "Int")] public int? CreditCardId { get; set; }
    [Column(DbType = "Int")] public int? CustomerId { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    [Column(DbType = "Int")] public int? ServiceItemId { get; set; }
    [Column(DbType = "Int")] public int? UpgradeId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int OrderHeaderId { get; set; }
    EntityRef<Customer> _Customer;
    [Association(Name = "Customer_OrderCheckoutDetail", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.OrderCheckoutDetails.Remove(this))) { if (value != null) { value.OrderCheckoutDetails.Add(this); CustomerId = value.Id; } else CustomerId = null; } } }
    EntityRef<OrderHeader> _OrderHeader;
    [Association(Name = "OrderHeader_OrderCheckoutDetail", Storage = "_OrderHeader", ThisKey = "OrderHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public OrderHeader OrderHeader { get { return _OrderHeader.Entity; } set { if (Link.Set(ref _OrderHeader, value, p => p.OrderCheckoutDetails.Remove(this))) { if (value != null) { value.OrderCheckoutDetails.Add(this); OrderHeaderId = value.Id; } else OrderHeaderId = 0; } } }
    EntityRef<CreditCard> _CreditCard;
    [Association(Name = "CreditCard_OrderCheckoutDetail", Storage = "_CreditCard", ThisKey = "CreditCardId", OtherKey = "Id", IsForeignKey = true)]
    public CreditCard CreditCard { get { return _CreditCard.Entity; } set { if (Link.Set(ref _CreditCard, value, p => p.OrderCheckoutDetails.Remove(this))) { if (value != null) { value.OrderCheckoutDetails.Add(this); CreditCardId = value.Id; } else CreditCardId = null; } } }
  }

  [Table(Name = "TransactionArHeader")]
  public partial class TransactionArHeader
  {
    public TransactionArHeader() { _TransactionArDetails = new EntitySet<TransactionArDetail>(c => c.TransactionArHeader = this, c => c.TransactionArHeader = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "Int")] public int? CreditCardId { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal CurrentBalance { get; set; }
    [Column(DbType = "Int NOT NULL")] public int PaymentTypeId { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string SubLedger { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime TransactionDate { get; set; }
    [Column(DbType = "Int NOT NULL")] public int TransactionTypeId { get; set; }
    [Column(DbType = "Int NOT NULL")] public int CustomerId { get; set; }
    [Column(DbType = "Int")] public int? OrderHeaderId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string ReceiptNumber { get; set; }
    EntityRef<Customer> _Customer;
    [Association(Name = "Customer_TransactionArHeader", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.TransactionArHeaders.Remove(this))) { if (value != null) { value.TransactionArHeaders.Add(this); CustomerId = value.Id; } else CustomerId = 0; } } }
    EntityRef<OrderHeader> _OrderHeader;
    [Association(Name = "OrderHeader_TransactionArHeader", Storage = "_OrderHeader", ThisKey = "OrderHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public OrderHeader OrderHeader { get { return _OrderHeader.Entity; } set { if (Link.Set(ref _OrderHeader, value, p => p.TransactionArHeaders.Remove(this))) { if (value != null) { value.TransactionArHeaders.Add(this); OrderHeaderId = value.Id; } else OrderHeaderId = null; } } }
    EntityRef<CreditCard> _CreditCard;
    [Association(Name = "CreditCard_TransactionArHeader", Storage = "_CreditCard", ThisKey = "CreditCardId", OtherKey = "Id", IsForeignKey = true)]
    public CreditCard CreditCard { get { return _CreditCard.Entity; } set { if (Link.Set(ref _CreditCard, value, p => p.TransactionArHeaders.Remove(this))) { if (value != null) { value.TransactionArHeaders.Add(this); CreditCardId = value.Id; } else CreditCardId = null; } } }
    EntitySet<TransactionArDetail> _TransactionArDetails;
    [Association(Name = "TransactionArHeader_TransactionArDetail", Storage = "_TransactionArDetails", ThisKey = "Id", OtherKey = "TransactionArHeaderId")]
    public EntitySet<TransactionArDetail> TransactionArDetails { get { return _TransactionArDetails; } set { _TransactionArDetails.Assign(value); } }
  }

  [Table(Name = "TransactionArDetail")]
  public partial class TransactionArDetail
  {
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "Int")] public int? OrderHeaderId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime TransactionDate { get; set; }
    [Column(DbType = "Int NOT NULL")] public int TransactionTypeId { get; set; }
    [Column(DbType = "Int")] public int? RelatedTransactionArHeaderId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int TransactionArHeaderId { get; set; }
    EntityRef<TransactionArHeader> _TransactionArHeader;
    [Association(Name = "TransactionArHeader_TransactionArDetail", Storage = "_TransactionArHeader", ThisKey = "TransactionArHeaderId", OtherKey = "Id", IsForeignKey = true)]
    public TransactionArHeader TransactionArHeader { get { return _TransactionArHeader.Entity; } set { if (Link.Set(ref _TransactionArHeader, value, p => p.TransactionArDetails.Remove(this))) { if (value != null) { value.TransactionArDetails.Add(this); TransactionArHeaderId = value.Id; } else TransactionArHeaderId = 0; } } }
  }

  [Table(Name = "TransactionTypes")]
  public partial class TransactionType
  {
    [Column(DbType = "NVarChar(255)")] public string FriendlyName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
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
    [Association(Name = "Site_PaymentType", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, p => p.PaymentTypes.Remove(this))) { if (value != null) { value.PaymentTypes.Add(this); SiteId = value.Id; } else SiteId = 0; } } }
  }
}
