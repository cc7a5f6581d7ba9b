/*
 * Defines three things: the LINQ to SQL context through which the entities are queried and saved,
 * the helper every association setter uses to keep references and collections in step, and the
 * shared interfaces and enums whose numbers are stored in integer columns. Each table property
 * returns GetTable for its entity type. Queries built on it therefore run on this context, and
 * changes to the entities it returns are saved when SubmitChanges is called on the same context.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;

namespace MelriVio.Data
{
  public class DataContext : System.Data.Linq.DataContext
  {
    /// <summary>
    /// Passes the argument straight to the base constructor, which accepts a connection string or a
    /// database file path.
    /// </summary>
    public DataContext(string connection) : base(connection) { }

    public Table<Appointment> Appointments { get { return GetTable<Appointment>(); } }
    public Table<AuditLog> AuditLogs { get { return GetTable<AuditLog>(); } }
    public Table<CreditCard> CreditCards { get { return GetTable<CreditCard>(); } }
    public Table<CustomField> CustomFields { get { return GetTable<CustomField>(); } }
    public Table<Customer> Customers { get { return GetTable<Customer>(); } }
    public Table<EditionProperty> EditionProperties { get { return GetTable<EditionProperty>(); } }
    public Table<Interaction> Interactions { get { return GetTable<Interaction>(); } }
    public Table<LabourItem> LabourItems { get { return GetTable<LabourItem>(); } }
    public Table<OrderDetailCustomer> OrderDetailCustomers { get { return GetTable<OrderDetailCustomer>(); } }
    public Table<OrderDetailNeedAttention> OrderDetailNeedAttentions { get { return GetTable<OrderDetailNeedAttention>(); } }
    public Table<OrderDetailServiceItem> OrderDetailServiceItems { get { return GetTable<OrderDetailServiceItem>(); } }
    public Table<OrderDetailServiceLabour> OrderDetailServiceLabours { get { return GetTable<OrderDetailServiceLabour>(); } }
    public Table<OrderHeader> OrderHeaders { get { return GetTable<OrderHeader>(); } }
    public Table<OtherItem> OtherItems { get { return GetTable<OtherItem>(); } }
    public Table<PaidOut> PaidOuts { get { return GetTable<PaidOut>(); } }
    public Table<Role> Roles { get { return GetTable<Role>(); } }
    public Table<SalesCategory> SalesCategories { get { return GetTable<SalesCategory>(); } }
    public Table<SchemaVersion> SchemaVersions { get { return GetTable<SchemaVersion>(); } }
    public Table<ServiceItem> ServiceItems { get { return GetTable<ServiceItem>(); } }
    public Table<Site> Sites { get { return GetTable<Site>(); } }
    public Table<StockCategory> StockCategories { get { return GetTable<StockCategory>(); } }
    public Table<StockItem> StockItems { get { return GetTable<StockItem>(); } }
    public Table<Supplier> Suppliers { get { return GetTable<Supplier>(); } }
    public Table<TableName> TableNames { get { return GetTable<TableName>(); } }
    public Table<TaxProfile> TaxProfiles { get { return GetTable<TaxProfile>(); } }
    public Table<Technician> Technicians { get { return GetTable<Technician>(); } }
    public Table<User> Users { get { return GetTable<User>(); } }
  }

  /// <summary>Keeps both ends of an association in step, as generated LINQ to SQL code does.</summary>
  internal static class Link
  {
    /// <summary>
    /// Returns false and changes nothing when value is already the entity held. Otherwise it clears
    /// the reference, runs detach on the old entity, stores value and returns true. The caller then
    /// updates the new parent's collection and the foreign key.
    /// </summary>
    public static bool Set<T>(ref EntityRef<T> reference, T value, Action<T> detach) where T : class
    {
      T previous = reference.Entity;
      if (previous == value && reference.HasLoadedOrAssignedValue) { return false; }
      if (previous != null)
      {
        // The reference is cleared before detach runs. detach removes this entity from the old
        // parent's EntitySet, and that set's handler assigns null back through the same setter.
        // The nested call then finds null already held and returns false. Example: moving a
        // customer from profile A to profile B runs A.Customers.Remove. Its handler sets
        // TaxProfile to null, Link.Set sees null equal to null, and the recursion stops.
        reference.Entity = null;
        if (detach != null) { detach(previous); }
      }
      reference.Entity = value;
      return true;
    }
  }

  /// <summary>
  /// The DisplayName members in EntityMembers.cs satisfy this interface for the entity classes that
  /// declare it.
  /// </summary>
  public interface IEntity
  {
    int Id { get; }
    string DisplayName { get; }
  }

  public interface ISortOrder
  {
    int SortOrder { get; set; }
  }

  /// <summary>
  /// Money values are decimal, while Units and DiscountPercent are double. A line total computed
  /// from both needs a cast between the two types.
  /// </summary>
  public interface ILineItem
  {
    int OrderHeaderId { get; set; }
    int SalesCategoryId { get; set; }
    int? TechnicianId { get; set; }
    string Description { get; set; }
    decimal Cost { get; set; }
    decimal LineTotal { get; set; }
    double Units { get; set; }
    decimal Price { get; set; }
    double DiscountPercent { get; set; }
    bool ShopSupplies { get; set; }
    bool Tax1 { get; set; }
    bool Tax2 { get; set; }
  }

  /// <summary>Stored in OrderHeader.StatusId; the VB reports filter on the same numbers (Open 1, Void 2).</summary>
  public enum OrderStatus
  {
    Open = 1,
    Void = 2,
    Written = 3,
    InProgress = 4,
    Estimate = 5,
    EstimateSent = 6,
    EstimateConverted = 7,
    EstimateCancelled = 8,
    Invoiced = 9,
    Paid = 10,
    PartialCheckout = 11,
    FullCheckout = 12,
    ChargedToAccount = 13,
    RefundDue = 14,
    Credited = 15,
    Closed = 16,
    Cancelled = 17,
    Posted = 18,
    NoSale = 19,
    // The reports' names for the statuses that a checkout stores.
    Sold = FullCheckout,
    /// <summary>
    /// The aliases share numbers with earlier members: Sold and ClosedSale are 12, Bookedout is 13
    /// and OnHold is 11. A stored StatusId cannot tell an alias from its original, and a switch
    /// cannot list both as case labels.
    /// </summary>
    Bookedout = ChargedToAccount,
    OnHold = PartialCheckout,
    ClosedSale = FullCheckout,
    /// <summary>
    /// No member is declared for 20 to 23. Casting those numbers gives an OrderStatus whose
    /// StatusDescription is empty.
    /// </summary>
    Scheduled = 24,
    Finalized = 25,
  }

  /// <summary>Stored in OrderHeader.DocumentTypeId and Disclaimers.DocumentTypeId; numbers as in ViewDcoumentType.</summary>
  public enum OrderDocumentType
  {
    /// <summary>
    /// Site has no caption for Receipt, so OrderHeader.DocumentTypeDescription shows its enum name
    /// instead.
    /// </summary>
    Estimate = 1,
    Order = 2,
    Invoice = 3,
    Receipt = 4,
    Credit = 5,
  }

  /// <summary>Numbers as the calendar control's busy states.</summary>
  public enum AppointmentBusyStatus
  {
    Free = 0,
    Tentative = 1,
    Busy = 2,
    /// <summary>
    /// OutOfOffice is the only state that Appointment.GetStatusDescription spells differently from
    /// its enum name.
    /// </summary>
    OutOfOffice = 3,
  }

  public enum AppointmentImportance
  {
    Low = 0,
    Normal = 1,
    High = 2,
  }

  public enum CustomerType
  {
    /// <summary>
    /// The Description attribute holds the display text. Customer.CustomerType casts these numbers
    /// to and from CustomerTypeId.
    /// </summary>
    [Description("Person")] Person = 0,
    [Description("Business")] Business = 1,
  }

  public enum ShopSupplyCalculation
  {
    None = 0,
    Absolute = 1,
    Percentage = 2,
    PercentageServices = 3,
    PercentageStock = 4,
  }

  public enum SortOrderMoveDirection
  {
    /// <summary>
    /// No explicit numbers are given, so Up is 0 and Down is 1.
    /// </summary>
    Up,
    Down,
  }

  public enum AuditTaskCategory
  {
    /// <summary>
    /// Starts at 1, so default(AuditTaskCategory), which is 0, matches no declared member.
    /// </summary>
    LoggingOut = 1,
  }
}
