/*
 * Maps the Users, Roles and AuditLogs tables to classes for LINQ to SQL through attributes, with
 * one property per column. A User points at an optional Role through RoleId, and a Role points at
 * its Site through SiteId. Each link is held in an EntityRef field, and the link property's setter
 * keeps the key column in step with the object assigned. Apart from its key and name columns, Role
 * is one wide row of permission flags, each a Bit NOT NULL column. AuditLog has no association
 * properties and refers to its site, entity and user only by plain integer ids.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Data.Linq.Mapping;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace MelriVio.Data
{
  [Table(Name = "Users")]
  public partial class User : IEntity
  {
    /// <summary>
    /// No Column Name is set anywhere in these classes, so each column is matched by property name,
    /// and renaming a property changes the column it maps to. The database assigns the identity
    /// value on insert and it is read back into Id, so a new User has Id 0 until changes are
    /// submitted.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool MustChangePassword { get; set; }
    [Column(DbType = "NVarChar(255)")] public string UserName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Locked { get; set; }
    /// <summary>
    /// A plain count in a NOT NULL column; nothing in this class changes it or ties it to Locked.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int LoginAttempt { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    [Column(DbType = "NVarChar(50)")] public string Password { get; set; }
    [Column(DbType = "NVarChar(255)")] public string EmailAddress { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool Inactive { get; set; }
    /// <summary>
    /// Nullable, so a User may have no Role; it is the key that the Role association below reads
    /// and writes.
    /// </summary>
    [Column(DbType = "Int")] public int? RoleId { get; set; }
    /// <summary>
    /// Backing store for Role: its Entity is null until a Role is assigned or loaded through the
    /// association.
    /// </summary>
    EntityRef<Role> _Role;
    /// <summary>
    /// ThisKey RoleId is matched to Role.Id, and IsForeignKey marks User as the side that holds the
    /// key. The setter changes RoleId only when Link.Set returns true: assigning a Role whose Id is
    /// 3 sets RoleId to 3, and assigning null sets RoleId to null.
    /// </summary>
    [Association(Name = "Role_User", Storage = "_Role", ThisKey = "RoleId", OtherKey = "Id", IsForeignKey = true)]
    public Role Role { get { return _Role.Entity; } set { if (Link.Set(ref _Role, value, null)) { if (value != null) { RoleId = value.Id; } else RoleId = null; } } }
  }

  [Table(Name = "Roles")]
  public partial class Role : IEntity
  {
    /// <summary>
    /// Also database-generated, so Id is 0 on a Role that has not been inserted.
    /// </summary>
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Name { get; set; }
    [Column(DbType = "NVarChar(255)")] public string FriendlyName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool IsSystem { get; set; }
    /// <summary>
    /// Not nullable, so every Role belongs to one site; the Site setter below writes this value and
    /// falls back to 0.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// Every flag from here down is a Bit NOT NULL column, so each insert writes a value for it; a
    /// Role built in code has all of them false, the bool default, until they are set.
    /// </summary>
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanCreateEstimate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowAdditionalFees { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanCreateOrder { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowCreditCards { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanVoid { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowCustomFields { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanCredit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowLabourItems { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanCreateInvoice { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowLabourPriceChange { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanEditEstimate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementCanSetBalanceForward { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OrdersCanEditOrder { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowOptions { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowRoles { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowSalesCategories { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowCustomersTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowStockCategories { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowOrdersTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowStockPriceChange { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanAcceptPayment { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowTaxProfiles { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowAppointmentsTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanApplyInterest { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowUsers { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowOrders { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowSuppliersTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowReconciliationReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowServiceItems { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowStockTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowInspectionsDueReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowSalesHistory { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowLabourCodeListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowServiceItemsTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowAppointments { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowSalesCategoryListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowOtherTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowAccountsReceivable { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowUnresolvedAttentionItemsReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanChangeAddress { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowTechniciansTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanChangeFinancials { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ShowManagementTab { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool TechniciansCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanChangeName { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool TechniciansCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersCanChangeTelephone { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool TechniciansCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool AppointmentsCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool TechniciansShowRate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool AppointmentsCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowStatementReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool TechniciansShowEfficiencyReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool AppointmentsCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowChargeReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool TechniciansShowListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowAgedListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowAccountHistoryReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PaidOutsCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool SuppliersCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowAccountStatementsReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PaidOutsCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool SuppliersCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool PaidOutsCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowCreditReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool SuppliersCanEdit { get; set; }
    /// <summary>
    /// The property name, spelled as it stands, is the mapped column name, so any rename must match
    /// the column.
    /// </summary>
    [Column(DbType = "Bit NOT NULL")] public bool CustomersShowOustandingChargeListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OtherItemsCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool SuppliersShowListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OtherItemsCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsCanCreate { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool OtherItemsCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsCanDelete { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockShowGrossMarginReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsCanEdit { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockShowLocationListReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsShowOrders { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockShowPriceBookReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsShowSalesHistory { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool StockShowSalesHistoryReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsShowAppointments { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ServiceItemsShowHistoryReport { get; set; }
    [Column(DbType = "Bit NOT NULL")] public bool ManagementShowVoidsReport { get; set; }
    /// <summary>
    /// Backing store for Site; its Entity stays null until a Site is assigned or loaded.
    /// </summary>
    EntityRef<Site> _Site;
    /// <summary>
    /// SiteId is not nullable, so unlike User.Role this setter writes 0 on null: assigning a Site
    /// with Id 5 sets SiteId to 5, and assigning null sets SiteId to 0. The change applies only
    /// when Link.Set returns true.
    /// </summary>
    [Association(Name = "Site_Role", Storage = "_Site", ThisKey = "SiteId", OtherKey = "Id", IsForeignKey = true)]
    public Site Site { get { return _Site.Entity; } set { if (Link.Set(ref _Site, value, null)) { if (value != null) { SiteId = value.Id; } else SiteId = 0; } } }
  }

  [Table(Name = "AuditLogs")]
  public partial class AuditLog
  {
    /// <summary>
    /// Unlike User and Role, AuditLog does not implement IEntity and has no association properties;
    /// SiteId is just an integer column.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int SiteId { get; set; }
    /// <summary>
    /// The enum is stored as its integer value in an Int column, so EventLogEntryType.Error is
    /// saved as 1 and Information as 4.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public EventLogEntryType EntryType { get; set; }
    /// <summary>
    /// A plain integer with no association, so this mapping does not fix which table it refers to.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public int EntityId { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Source { get; set; }
    /// <summary>
    /// Stored by integer value like EntryType, so renumbering AuditTaskCategory members would
    /// change how stored rows read back.
    /// </summary>
    [Column(DbType = "Int NOT NULL")] public AuditTaskCategory TaskCategory { get; set; }
    [Column(DbType = "NVarChar(255)")] public string Computer { get; set; }
    /// <summary>
    /// UpdateCheck.Never leaves Data out of the optimistic concurrency check, so LINQ to SQL does
    /// not compare this possibly large text with its original value when it updates or deletes a
    /// row.
    /// </summary>
    [Column(DbType = "NVarChar(MAX)", UpdateCheck = UpdateCheck.Never)] public string Data { get; set; }
    /// <summary>
    /// Nullable, so a log entry can be written with no user.
    /// </summary>
    [Column(DbType = "Int")] public int? UserId { get; set; }
    [Column(IsPrimaryKey = true, IsDbGenerated = true, DbType = "Int NOT NULL IDENTITY")] public int Id { get; set; }
  }
}
