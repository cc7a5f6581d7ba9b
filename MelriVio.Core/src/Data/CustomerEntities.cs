/*
 * Maps the customer-side tables to LINQ to SQL entity classes: Table and Column attributes tie
 * each class to one table, EntityRef fields hold the row it points at, and EntitySet fields hold
 * the rows that point back at it. Every reference setter first calls Link.Set and then copies the
 * parent's Id into the foreign-key property, so the key and the object reference change together.
 * Each collection constructor wires its EntitySet so that adding a child assigns this object to
 * the child's reference and removing the child clears that reference. DisplayName and the other
 * computed members of these classes are in the partial classes in EntityMembers.cs.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace MelriVio.Data
{
  [Table(Name = "Customers")]
  public partial class Customer : IEntity
  {
    /// <summary>
    /// Each EntitySet gets two handlers. The first runs when a child is added and points the
    /// child's reference at this customer. The second runs when a child is removed and sets that
    /// reference to null. Both go through the child's own property setter. For ServiceItem and
    /// Appointment, that setter also rewrites the child's CustomerId, so adding or removing through
    /// these sets keeps the key in step as well.
    /// </summary>
    public Customer() { _OrderDetailCustomers = new EntitySet<OrderDetailCustomer>(c => c.Customer = this, c => c.Customer = null); _ServiceItems = new EntitySet<ServiceItem>(c => c.Customer = this, c => c.Customer = null); _OrderCheckoutDetails = new EntitySet<OrderCheckoutDetail>(c => c.Customer = this, c => c.Customer = null); _TransactionArHeaders = new EntitySet<TransactionArHeader>(c => c.Customer = this, c => c.Customer = null); _Appointments = new EntitySet<Appointment>(c => c.Customer = this, c => c.Customer = null); }
    /// <summary>
    /// The database generates Id on insert. For a new customer it stays 0 until SubmitChanges runs,
    /// so a child setter that copies value.Id before then copies 0.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// Nullable, so a customer may have no tax profile. The TaxProfile setter below writes null
    /// here when the profile is cleared, not 0 as the NOT NULL keys do.
    /// </summary>
    [Column(DbType = "Int")] public int? TaxProfileId { get; set; }
    /// <summary>
    /// UpdateCheck.Never leaves this large column out of the optimistic-concurrency comparison LINQ
    /// to SQL makes on update. A change made to it elsewhere therefore does not raise a conflict.
    /// The partial class exposes it as a byte array through PictureBytes.
    /// </summary>
    [Column(DbType = "VarBinary(MAX)", UpdateCheck = UpdateCheck.Never)] public Binary Picture { get; set; }
    [Column(DbType = "NVarChar(255)")] public string FirstName { get; set; }
    [Column(DbType = "NVarChar(255)")] public string LastName { get; set; }
    /// <summary>
    /// Holds the number of the CustomerType enum, 0 for Person and 1 for Business. The CustomerType
    /// property casts it in both directions, and FullName treats any value other than 0 as a
    /// one-name customer.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int CustomerTypeId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool AllowCharge { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ChargeInterest { get; set; }
    /// <summary>
    /// Money columns map to decimal. Because they are NOT NULL, a new customer is saved with 0 in
    /// MaxBalance and LabourAmount unless they are set.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal MaxBalance { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool SendStatement { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Address { get; set; }
    [Column(DbType = "NVarChar(50)")] public string City { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Province { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Country { get; set; }
    [Column(DbType = "NVarChar(50)")] public string PostalCode { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Contact { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Email { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal LabourAmount { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowAlert { get; set; }
    /// <summary>
    /// Alert and Reminder are NVarChar(MAX) and, like Picture, are left out of the concurrency
    /// check. Their ShowAlert and ShowReminder flags are stored apart from the text.
    /// </summary>
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Alert { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowReminder { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Reminder { get; set; }
    /// <summary>
    /// Four separate bit columns. Nothing in this class limits how many of them are set at once.
    /// </summary>
    [Column(DbType = "Bit NOT NULL")] public bool PriceLevel1 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PriceLevel2 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PriceLevel3 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PriceLevel4 { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax1Exempt { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Tax2Exempt { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone1 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone1Type { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone2 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone2Type { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone3 { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Phone3Type { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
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
    /// <summary>
    /// The Association attribute below names this field as its Storage, so LINQ to SQL reads and
    /// writes the field directly when it loads or attaches a site.
    /// </summary>
    EntityRef<Site> _Site;
    /// <summary>
    /// Link.Set gets null as its detach action, so changing the site touches no collection on
    /// either site; only the reference and SiteId change. Clearing the site writes 0, because
    /// SiteId is NOT NULL.
    /// </summary>
    [Association(Name = "Site_Customer", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntityRef<TaxProfile> _TaxProfile;
    /// <summary>
    /// Keeps both ends in step. The customer leaves the old profile's Customers, joins the new
    /// profile's Customers, and TaxProfileId copies the new Id. The handlers of
    /// TaxProfile.Customers call back into this setter. Each of those nested calls finds the
    /// reference already holding the value it assigns, so Link.Set returns false and the round trip
    /// stops.
    /// </summary>
    [Association(Name = "TaxProfile_Customer", Storage = "_TaxProfile", ThisKey = "TaxProfileId", OtherKey = "Id", IsForeignKey = true)]
    public TaxProfile TaxProfile { get { return _TaxProfile.Entity; } set { if (Link.Set(ref _TaxProfile, value, p => p.Customers.Remove(this))) { if (value != null) { value.Customers.Add(this); TaxProfileId = value.Id; } else TaxProfileId = null; } } }
    EntitySet<OrderDetailCustomer> _OrderDetailCustomers;
    /// <summary>
    /// Holds the rows whose CustomerId equals this Id. The setter calls Assign, which replaces the
    /// contents of the existing set rather than the set object, so the handlers from the
    /// constructor stay attached.
    /// </summary>
    [Association(Name = "Customer_OrderDetailCustomer", Storage = "_OrderDetailCustomers", ThisKey = "Id", OtherKey = "CustomerId")]
    public EntitySet<OrderDetailCustomer> OrderDetailCustomers { get { return _OrderDetailCustomers; } set { _OrderDetailCustomers.Assign(value); } }
    EntitySet<ServiceItem> _ServiceItems;
    /// <summary>
    /// Paired with ServiceItem.Customer, whose setter adds to and removes from this set, so either
    /// end may be changed.
    /// </summary>
    [Association(Name = "Customer_ServiceItem", Storage = "_ServiceItems", ThisKey = "Id", OtherKey = "CustomerId")]
    public EntitySet<ServiceItem> ServiceItems { get { return _ServiceItems; } set { _ServiceItems.Assign(value); } }
    EntitySet<OrderCheckoutDetail> _OrderCheckoutDetails;
    [Association(Name = "Customer_OrderCheckoutDetail", Storage = "_OrderCheckoutDetails", ThisKey = "Id", OtherKey = "CustomerId")]
    public EntitySet<OrderCheckoutDetail> OrderCheckoutDetails { get { return _OrderCheckoutDetails; } set { _OrderCheckoutDetails.Assign(value); } }
    EntitySet<TransactionArHeader> _TransactionArHeaders;
    [Association(Name = "Customer_TransactionArHeader", Storage = "_TransactionArHeaders", ThisKey = "Id", OtherKey = "CustomerId")]
    public EntitySet<TransactionArHeader> TransactionArHeaders { get { return _TransactionArHeaders; } set { _TransactionArHeaders.Assign(value); } }
    EntitySet<Appointment> _Appointments;
    /// <summary>
    /// Paired with Appointment.Customer. Removing an appointment from this set nulls its
    /// CustomerId, because that column allows null. Removing a service item from ServiceItems sets
    /// its CustomerId to 0 instead.
    /// </summary>
    [Association(Name = "Customer_Appointment", Storage = "_Appointments", ThisKey = "Id", OtherKey = "CustomerId")]
    public EntitySet<Appointment> Appointments { get { return _Appointments; } set { _Appointments.Assign(value); } }
  }

  [Table(Name = "ServiceItems")]
  public partial class ServiceItem : IEntity
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// NOT NULL, so clearing Customer writes 0 here rather than null.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int CustomerId { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Make { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Model { get; set; }
    /// <summary>
    /// Nullable. DisplayName leaves the year out when it is null.
    /// </summary>
    [Column(DbType = "Int")] public int? ModelYear { get; set; }
    [Column(DbType = "NVarChar(50)")] public string SerialNumber { get; set; }
    [Column(DbType = "NVarChar(50)")] public string PlateNumber { get; set; }
    /// <summary>
    /// Both dates are optional. The column type is DateTime, so any time-of-day part given is
    /// stored with the date.
    /// </summary>
    [Column(DbType = "DateTime")] public DateTime? InspectionDue { get; set; }
    [Column(DbType = "DateTime")] public DateTime? LastServiced { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Color { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Notes { get; set; }
    [Column(DbType = "Int NOT NULL")] public int Counter { get; set; }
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
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_ServiceItem", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntityRef<Customer> _Customer;
    /// <summary>
    /// The item leaves the old customer's ServiceItems before joining the new customer's set, and
    /// then CustomerId copies the new customer's Id.
    /// </summary>
    [Association(Name = "Customer_ServiceItem", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.ServiceItems.Remove(this))) { if (value != null) { value.ServiceItems.Add(this); CustomerId = value.Id; } else CustomerId = 0; } } }
  }

  [Table(Name = "Appointments")]
  public partial class Appointment : IEntity
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    /// <summary>
    /// Nullable, so an appointment need not have a customer. Clearing Customer sets this back to
    /// null.
    /// </summary>
    [Column(DbType = "Int")] public int? CustomerId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Subject { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool AllDayEvent { get; set; }
    /// <summary>
    /// Both enums are stored as their numbers in Int columns. Renumbering AppointmentBusyStatus or
    /// AppointmentImportance would change the meaning of rows already saved.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public AppointmentBusyStatus BusyStatus { get; set; }
    [Column(DbType = "Int NOT NULL")] public AppointmentImportance Importance { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime StartTime { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime EndTime { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool MeetingFlag { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PrivateFlag { get; set; }
    [Column(DbType = "Int")] public int? ScheduleId { get; set; }
    [Column(DbType = "Int")] public int? TechnicianId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Location { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Body { get; set; }
    [Column(DbType = "Int")] public int? ServiceItemId { get; set; }
    EntityRef<Customer> _Customer;
    [Association(Name = "Customer_Appointment", Storage = "_Customer", ThisKey = "CustomerId", OtherKey = "Id", IsForeignKey = true)]
    public Customer Customer { get { return _Customer.Entity; } set { if (Link.Set(ref _Customer, value, p => p.Appointments.Remove(this))) { if (value != null) { value.Appointments.Add(this); CustomerId = value.Id; } else CustomerId = null; } } }
    EntityRef<Technician> _Technician;
    /// <summary>
    /// Uses the same two-way pattern as Customer, against Technician.Appointments. TechnicianId is
    /// nulled when the technician is cleared.
    /// </summary>
    [Association(Name = "Technician_Appointment", Storage = "_Technician", ThisKey = "TechnicianId", OtherKey = "Id", IsForeignKey = true)]
    public Technician Technician { get { return _Technician.Entity; } set { if (Link.Set(ref _Technician, value, p => p.Appointments.Remove(this))) { if (value != null) { value.Appointments.Add(this); TechnicianId = value.Id; } else TechnicianId = null; } } }
  }

  [Table(Name = "Interactions")]
  public partial class Interaction
  {
    /// <summary>
    /// Each order header added to this set is pointed at this interaction, and the link is cleared
    /// when the header is removed.
    /// </summary>
    public Interaction() { _OrderHeaders = new EntitySet<OrderHeader>(c => c.Interaction = this, c => c.Interaction = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    EntityRef<Site> _Site;
    [Association(Name = "Site_Interaction", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
    EntitySet<OrderHeader> _OrderHeaders;
    [Association(Name = "Interaction_OrderHeader", Storage = "_OrderHeaders", ThisKey = "Id", OtherKey = "InteractionId")]
    public EntitySet<OrderHeader> OrderHeaders { get { return _OrderHeaders; } set { _OrderHeaders.Assign(value); } }
  }

  [Table(Name = "CreditCards")]
  public partial class CreditCard : IEntity
  {
    /// <summary>
    /// Both sets are wired like Customer's: checkout details and AR headers whose CreditCardId
    /// names this card.
    /// </summary>
    public CreditCard() { _OrderCheckoutDetails = new EntitySet<OrderCheckoutDetail>(c => c.CreditCard = this, c => c.CreditCard = null); _TransactionArHeaders = new EntitySet<TransactionArHeader>(c => c.CreditCard = this, c => c.CreditCard = null); }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// Float maps to double, not decimal. Arithmetic that mixes this rate with money amounts needs
    /// an explicit cast, as TaxProfile.Tax1Percent does.
    /// </summary>
    [Column(DbType = "Float NOT NULL")] public double DiscountRate { get; set; }
    EntitySet<OrderCheckoutDetail> _OrderCheckoutDetails;
    [Association(Name = "CreditCard_OrderCheckoutDetail", Storage = "_OrderCheckoutDetails", ThisKey = "Id", OtherKey = "CreditCardId")]
    public EntitySet<OrderCheckoutDetail> OrderCheckoutDetails { get { return _OrderCheckoutDetails; } set { _OrderCheckoutDetails.Assign(value); } }
    EntitySet<TransactionArHeader> _TransactionArHeaders;
    [Association(Name = "CreditCard_TransactionArHeader", Storage = "_TransactionArHeaders", ThisKey = "Id", OtherKey = "CreditCardId")]
    public EntitySet<TransactionArHeader> TransactionArHeaders { get { return _TransactionArHeaders; } set { _TransactionArHeaders.Assign(value); } }
  }

  [Table(Name = "PaidOuts")]
  public partial class PaidOut : IEntity
  {
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    [Column(DbType = "DateTime NOT NULL")] public DateTime TransactionDate { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Payee { get; set; }
    /// <summary>
    /// Amount, Subtotal, Tax1 and Tax2 are separate stored columns. Nothing in this class derives
    /// any of them from the others.
    /// </summary>
    [Column(DbType = "Money NOT NULL")] public decimal Amount { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Subtotal { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Tax1 { get; set; }
    [Column(DbType = "Money NOT NULL")] public decimal Tax2 { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Reference { get; set; }
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Comment { get; set; }
  }
}
