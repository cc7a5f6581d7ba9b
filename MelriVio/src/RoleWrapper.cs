/*
 * Exposes the permission flags of one Role as eleven groups of editable boolean properties, one
 * nested class per area such as tabs, orders, customers, stock or management. RoleWrapper keeps
 * the role it was given, and each group object is built from that role the first time its property
 * on RoleWrapper is read; later reads return the same group object. Every property in every group
 * passes straight through: get reads the member of the stored role with the same name, and set
 * assigns to it, with no checks, conversion or change notification. The System.ComponentModel
 * attributes on these properties carry the category, label, help text, default and editability
 * that a TypeDescriptor-based property editor reads. They have no effect on the stored values.
 */
using System;
using System.Collections.Generic;
using MelriVio.Data;

using System.ComponentModel;

namespace MelriVio
{
    /// <summary>
    /// Entry point for editing one role. Each of its eleven properties returns a group object over
    /// the same role, so an editor can show one area of permissions at a time instead of every flag
    /// at once.
    /// </summary>
    internal class RoleWrapper
    {

        /// <summary>
        /// Assigned only in the constructor and never changed in this class. Because of that, a
        /// group that is built later is still built from the role the wrapper started with, and
        /// caching the groups does not go stale.
        /// </summary>
        Role role;

        /// <summary>
        /// Each of these eleven fields starts as null and is filled by its property on first read.
        /// A null field means only that the group has not been asked for yet; it says nothing about
        /// the role's flags.
        /// </summary>
        Tabs tabSettings;
        /// <summary>
        /// Backing field for OrderSettings. It is filled on first access and kept for the wrapper's
        /// lifetime.
        /// </summary>
        Orders orderSettings;
        Customers customerSettings;
        Appointments appointmentSettings;
        Suppliers supplierSettings;
        Stocks stockSettings;
        ServiceItems serviceItemSettings;
        /// <summary>
        /// Backing field for OtherSettings. The type name Others matches the nested class below.
        /// </summary>
        Others otherSettings;
        PaidOuts paidOutSettings;
        Technicians technicianSettings;
        /// <summary>
        /// Backing field for ManagementSettings. Its getter is the last of the lazy getters in this
        /// class.
        /// </summary>
        Management managementSettings;

        /// <summary>
        /// Only stores the role. No group is created here, so building a wrapper costs the same
        /// however many groups are later used.
        /// </summary>
        public RoleWrapper(Role role)
        {
            this.role = role;
        }


        /// <summary>
        /// Returns the tab-visibility group. A caller that only needs tab flags never causes the
        /// other ten groups to be created.
        /// </summary>
        public Tabs TabSettings
        {
            get {
                // On the first read the field is null, so a Tabs is built around role. A second
                // read skips this branch and returns that same Tabs instance, so two callers see
                // one object.
                if (tabSettings == null)
                {
                    tabSettings = new Tabs(role);    
                }
                // Returns the cached instance. The wrapper never clears or replaces it, so it
                // lives as long as the wrapper.
                return tabSettings; 
            }
        }

        /// <summary>
        /// Uses the same create-once pattern as TabSettings, for the order and invoice flags.
        /// </summary>
        public Orders OrderSettings
        {
            get
            {
                // Orders is created at most once per wrapper along this path. Any later read
                // returns the object built here.
                if (orderSettings == null)
                {
                    orderSettings = new Orders(role);
                }
                return orderSettings;
            }
        }

        /// <summary>
        /// Customer flags make up the largest group, with twenty-two properties, and are also
        /// created only when first requested.
        /// </summary>
        public Customers CustomerSettings
        {
            get
            {
                // A null check alone decides creation. Nothing else here locks or coordinates the
                // first read.
                if (customerSettings == null)
                {
                    customerSettings = new Customers(role);
                }
                return customerSettings;
            }
        }

        /// <summary>
        /// Appointment flags, created lazily from the same role field as the other groups.
        /// </summary>
        public Appointments AppointmentSettings
        {
            get
            {
                if (appointmentSettings == null)
                {
                    appointmentSettings = new Appointments(role);
                }
                return appointmentSettings;
            }
        }

        /// <summary>
        /// Supplier flags. The null test and the return follow the TabSettings pattern exactly.
        /// </summary>
        public Suppliers SupplierSettings
        {
            get
            {
                if (supplierSettings == null)
                {
                    supplierSettings = new Suppliers(role);
                }
                return supplierSettings;
            }
        }

        /// <summary>
        /// Stock flags. The property is StockSettings, while the nested type is Stocks.
        /// </summary>
        public Stocks StockSettings
        {
            get
            {
                if (stockSettings == null)
                {
                    stockSettings = new Stocks(role);
                }
                return stockSettings;
            }
        }

        /// <summary>
        /// Service item flags. They are created on first read and reused after that.
        /// </summary>
        public ServiceItems ServiceItemSettings
        {
            get
            {
                if (serviceItemSettings == null)
                {
                    serviceItemSettings = new ServiceItems(role);
                }
                return serviceItemSettings;
            }
        }

        /// <summary>
        /// Flags for other items, held in the nested Others class.
        /// </summary>
        public Others OtherSettings
        {
            get
            {
                if (otherSettings == null)
                {
                    otherSettings = new Others(role);
                }
                return otherSettings;
            }
        }

        /// <summary>
        /// Paid-out flags. Like the other groups, the object is constructed only if an editor or
        /// caller asks for it.
        /// </summary>
        public PaidOuts PaidOutSettings
        {
            get
            {
                if (paidOutSettings == null)
                {
                    paidOutSettings = new PaidOuts(role);
                }
                return paidOutSettings;
            }
        }

        /// <summary>
        /// Technician flags. These include a rate/hours display flag as well as create, delete and
        /// edit.
        /// </summary>
        public Technicians TechnicianSettings
        {
            get
            {
                if (technicianSettings == null)
                {
                    technicianSettings = new Technicians(role);
                }
                return technicianSettings;
            }
        }

        /// <summary>
        /// Management flags. With eighteen properties this is the second largest group after
        /// Customers.
        /// </summary>
        public Management ManagementSettings
        {
            get 
            {
                // The last lazy creation in the wrapper. Nothing resets managementSettings, so the
                // first instance stays for good.
                if (managementSettings == null)
                {
                    managementSettings = new Management(role);
                }
                return managementSettings;
            }
        }

        /// <summary>
        /// Nine flags that decide whether each main tab is shown for users in this role. All share
        /// the "Tab Visibility" category and one description, so an editor lists them together
        /// under a single heading.
        /// </summary>
        public class Tabs
        {
            /// <summary>
            /// The role whose members this group reads and writes. It is set once in the
            /// constructor and never reassigned here.
            /// </summary>
            Role role;

            /// <summary>
            /// Takes the role from RoleWrapper.TabSettings. It can also be built directly, since
            /// the class is public and needs nothing besides a role.
            /// </summary>
            public Tabs(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// DefaultValue(true) is metadata only and does not set the role member's starting
            /// value. It tells a property editor which value counts as default, so a role with this
            /// tab hidden shows as changed. ReadOnly(false) keeps the field editable.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Customers Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowCustomersTab
            {
                // The value is read from role on every call rather than stored here. This class
                // keeps no state of its own apart from role.
                get { return role.ShowCustomersTab; }
                set
                {
                    // Assigns with no validation and no change event. Nothing in this class saves
                    // the role or tells anything else that the flag changed.
                    role.ShowCustomersTab = value;
                }
            }

            /// <summary>
            /// Same attributes as the customers tab. Only DisplayName and the role member differ,
            /// and DisplayName supplies the label shown instead of the property name.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Orders Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowOrdersTab
            {
                get { return role.ShowOrdersTab; }
                set
                {
                    // A false here hides the tab for this role only as far as other code reads
                    // ShowOrdersTab; this class only stores the value.
                    role.ShowOrdersTab = value;
                }
            }

            /// <summary>
            /// The description is shared word for word by all nine tab flags, so an editor's help
            /// text for them is identical.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Appointments Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowAppointmentsTab
            {
                get { return role.ShowAppointmentsTab; }
                set
                {
                    role.ShowAppointmentsTab = value;
                }
            }

            /// <summary>
            /// Suppliers tab visibility. Its default of true marks a shown tab as the unchanged
            /// state.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Suppliers Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowSuppliersTab
            {
                get { return role.ShowSuppliersTab; }
                set
                {
                    role.ShowSuppliersTab = value;
                }
            }

            /// <summary>
            /// The label says "Stock" while the group class is Stocks; the role member name,
            /// ShowStockTab, is what the getter and setter use.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Stock Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowStockTab
            {
                get { return role.ShowStockTab; }
                set
                {
                    role.ShowStockTab = value;
                }
            }

            /// <summary>
            /// The attributes are listed in a different order from the other tab flags. Order has
            /// no effect on how attributes are read, so it behaves the same as the rest.
            /// </summary>
            [System.ComponentModel.DefaultValue(true), ReadOnly(false)]
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Service Items Tab")]
            public bool ShowServiceItemsTab
            {
                get { return role.ShowServiceItemsTab; }
                set
                {
                    role.ShowServiceItemsTab = value;
                }
            }

            /// <summary>
            /// Visibility of the tab for other items. The matching create, delete and edit flags
            /// are in the Others group.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Other Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowOtherTab
            {
                get { return role.ShowOtherTab; }
                set
                {
                    role.ShowOtherTab = value;
                }
            }
            /// <summary>
            /// Technicians tab visibility, handled the same way as the other tab flags.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Technicians Tab"), DefaultValue(true), ReadOnly(false)]
            public bool ShowTechniciansTab
            {
                get { return role.ShowTechniciansTab; }
                set
                {
                    role.ShowTechniciansTab = value;
                }
            }

            /// <summary>
            /// The only tab flag whose DefaultValue is false. A property editor therefore treats a
            /// hidden Management tab as the default, shows a visible one as changed, and resets it
            /// to false.
            /// </summary>
            [System.ComponentModel.Category("Tab Visibility")]
            [System.ComponentModel.Description("Shows or hides this tab to users that belong to this role")]
            [System.ComponentModel.DisplayName("Show Management Tab"), DefaultValue(false), ReadOnly(false)]
            public bool ShowManagementTab
            {
                get { return role.ShowManagementTab; }
                set
                {
                    // Only writes the flag. Whether the Management tab actually appears depends on
                    // whatever reads role.ShowManagementTab.
                    role.ShowManagementTab = value;
                }
            }

        }

        /// <summary>
        /// Seven order flags in two categories. The five create and edit flags default to true
        /// under "(General)", while voiding and crediting sit under "Advanced" and default to
        /// false.
        /// </summary>
        public class Orders
        {
            /// <summary>
            /// Stored once by the constructor. Every property below reads and writes this role.
            /// </summary>
            Role role;

            public Orders(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// The leading parenthesis puts "(General)" ahead of letters in an ordinal sort, so
            /// editors that sort categories alphabetically show it before "Advanced". There is no
            /// Description attribute, so there is no help text.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Estimate"), DefaultValue(true), ReadOnly(false)]
            public bool OrdersCanCreateEstimate
            {
                // Getter and setter go to members of the same name on the role, so renaming either
                // side means renaming the other.
                get { return role.OrdersCanCreateEstimate; }
                set
                {
                    role.OrdersCanCreateEstimate = value;
                }
            }

            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Order"), DefaultValue(true), ReadOnly(false)]
            public bool OrdersCanCreateOrder
            {
                get { return role.OrdersCanCreateOrder; }
                set
                {
                    role.OrdersCanCreateOrder = value;
                }
            }

            /// <summary>
            /// Voiding defaults to false. An editor therefore shows a role that allows voiding as
            /// differing from the default.
            /// </summary>
            [System.ComponentModel.Category("Advanced")]
            [System.ComponentModel.DisplayName("Void Order"), DefaultValue(false), ReadOnly(false)]
            public bool OrdersCanVoid
            {
                get { return role.OrdersCanVoid; }
                set
                {
                    role.OrdersCanVoid = value;
                }
            }

            /// <summary>
            /// Crediting an invoice also defaults to false and shares the "Advanced" category with
            /// voiding.
            /// </summary>
            [System.ComponentModel.Category("Advanced")]
            [System.ComponentModel.DisplayName("Credit Invoice"), DefaultValue(false), ReadOnly(false)]
            public bool OrdersCanCredit
            {
                get { return role.OrdersCanCredit; }
                set
                {
                    role.OrdersCanCredit = value;
                }
            }

            /// <summary>
            /// Declared after the Advanced pair but tagged "(General)". A categorised editor lists
            /// it with the other General flags whatever its place in the source.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Invoice"), DefaultValue(true), ReadOnly(false)]
            public bool OrdersCanCreateInvoice
            {
                get { return role.OrdersCanCreateInvoice; }
                set
                {
                    role.OrdersCanCreateInvoice = value;
                }
            }

            /// <summary>
            /// Edit Estimate, a separate flag from Create Estimate. Setting one does not change the
            /// other.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Estimate"), DefaultValue(true), ReadOnly(false)]
            public bool OrdersCanEditEstimate
            {
                get { return role.OrdersCanEditEstimate; }
                set
                {
                    role.OrdersCanEditEstimate = value;
                }
            }

            /// <summary>
            /// Edit Order, the last flag in the group, defaulting to true like the other General
            /// flags.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Order"), DefaultValue(true), ReadOnly(false)]
            public bool OrdersCanEditOrder
            {
                get { return role.OrdersCanEditOrder; }
                set
                {
                    role.OrdersCanEditOrder = value;
                }
            }
        }

        /// <summary>
        /// Twenty-two customer flags across five categories: General, Financial, Tabs, Edit and
        /// Reports. Only Accept Payment, Apply Interest and Show Accounts Receivable default to
        /// false.
        /// </summary>
        public class Customers
        {
            /// <summary>
            /// This role is the only state in the class.
            /// </summary>
            Role role;

            public Customers(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// Create Customer, under "(General)" with default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Customer"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersCanCreate
            {
                get { return role.CustomersCanCreate; }
                set
                {
                    role.CustomersCanCreate = value;
                }
            }

            /// <summary>
            /// DefaultValue and ReadOnly come first here, unlike most properties, and the effect is
            /// the same. Delete defaults to true like create and edit.
            /// </summary>
            [System.ComponentModel.DefaultValue(true), ReadOnly(false)]
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Customer")]
            public bool CustomersCanDelete
            {
                get { return role.CustomersCanDelete; }
                set
                {
                    role.CustomersCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Customer. The finer Edit-category flags further down are separate members of
            /// the role and are not changed when this one is set.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Customer"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersCanEdit
            {
                get { return role.CustomersCanEdit; }
                set
                {
                    role.CustomersCanEdit = value;
                }
            }

            /// <summary>
            /// Financial flags default to false, so a role that may accept payments shows as
            /// changed from the default.
            /// </summary>
            [System.ComponentModel.Category("Financial")]
            [System.ComponentModel.DisplayName("Accept Payment"), DefaultValue(false), ReadOnly(false)]
            public bool CustomersCanAcceptPayment
            {
                get { return role.CustomersCanAcceptPayment; }
                set
                {
                    role.CustomersCanAcceptPayment = value;
                }
            }                        

            /// <summary>
            /// Apply Interest also defaults to false and is grouped under "Financial" with Accept
            /// Payment.
            /// </summary>
            [System.ComponentModel.Category("Financial")]
            [System.ComponentModel.DisplayName("Apply Interest"), DefaultValue(false), ReadOnly(false)]
            public bool CustomersCanApplyInterest
            {
                get { return role.CustomersCanApplyInterest; }
                set
                {
                    role.CustomersCanApplyInterest = value;
                }
            }

            /// <summary>
            /// The "Tabs" category here is a separate category from the "Tab Visibility" category
            /// in Tabs, and these flags are separate role members from ShowOrdersTab and the other
            /// top-level tab flags.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Orders"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowOrders
            {
                get { return role.CustomersShowOrders; }
                set
                {
                    role.CustomersShowOrders = value;
                }
            }

            /// <summary>
            /// Service item listing inside customers. It is a separate member from
            /// ServiceItemsShowOrders and the other ServiceItems flags.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Service Items"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowServiceItems
            {
                get { return role.CustomersShowServiceItems; }
                set
                {
                    role.CustomersShowServiceItems = value;
                }
            }

            /// <summary>
            /// Sales History, in the Tabs category, default true.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Sales History"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowSalesHistory
            {
                get { return role.CustomersShowSalesHistory; }
                set
                {
                    role.CustomersShowSalesHistory = value;
                }
            }

            /// <summary>
            /// Appointments shown inside customers, separate from the top-level
            /// ShowAppointmentsTab.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Appointments"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowAppointments
            {
                get { return role.CustomersShowAppointments; }
                set
                {
                    role.CustomersShowAppointments = value;
                }
            }

            /// <summary>
            /// The one Tabs-category flag here that defaults to false, which matches the false
            /// defaults of the Financial flags.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Accounts Receivable"), DefaultValue(false), ReadOnly(false)]
            public bool CustomersShowAccountsReceivable
            {
                get { return role.CustomersShowAccountsReceivable; }
                set
                {
                    role.CustomersShowAccountsReceivable = value;
                }
            }

            /// <summary>
            /// The Edit category splits customer editing into address, financials, name and
            /// telephone. Each is its own role member.
            /// </summary>
            [System.ComponentModel.Category("Edit")]
            [System.ComponentModel.DisplayName("Can Change Address"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersCanChangeAddress
            {
                get { return role.CustomersCanChangeAddress; }
                set
                {
                    role.CustomersCanChangeAddress = value;
                }
            }

            /// <summary>
            /// The only property outside Tabs with a Description. It is written inside the same
            /// bracket as DisplayName, which still applies it as a separate attribute.
            /// </summary>
            [System.ComponentModel.Category("Edit")]
            [System.ComponentModel.DisplayName("Can Change Financials"), DefaultValue(true), ReadOnly(false), Description("Sets whether this role allows changing customer financial settings such as price levels, tax profiles or max balances")]
            public bool CustomersCanChangeFinancials
            {
                get { return role.CustomersCanChangeFinancials; }
                set
                {
                    role.CustomersCanChangeFinancials = value;
                }
            }

            /// <summary>
            /// Change Name, Edit category, default true.
            /// </summary>
            [System.ComponentModel.Category("Edit")]
            [System.ComponentModel.DisplayName("Can Change Name"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersCanChangeName
            {
                get { return role.CustomersCanChangeName; }
                set
                {
                    role.CustomersCanChangeName = value;
                }
            }

            /// <summary>
            /// Change Telephone, the last of the four Edit flags.
            /// </summary>
            [System.ComponentModel.Category("Edit")]
            [System.ComponentModel.DisplayName("Can Change Telephone"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersCanChangeTelephone
            {
                get { return role.CustomersCanChangeTelephone; }
                set
                {
                    role.CustomersCanChangeTelephone = value;
                }
            }

            /// <summary>
            /// Nine report flags follow, all in "Reports" and all defaulting to true.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show List Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowListReport
            {
                get { return role.CustomersShowListReport; }
                set
                {
                    role.CustomersShowListReport = value;
                }
            }

            /// <summary>
            /// The label and the property name are separate strings; the getter and setter use only
            /// the property and role member name.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Statement List Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowStatementReport
            {
                get { return role.CustomersShowStatementReport; }
                set
                {
                    role.CustomersShowStatementReport = value;
                }
            }

            /// <summary>
            /// Charge List report flag, handled like the other report flags.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Charge List Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowChargeReport
            {
                get { return role.CustomersShowChargeReport; }
                set
                {
                    role.CustomersShowChargeReport = value;
                }
            }

            /// <summary>
            /// Aged List report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Aged List Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowAgedListReport
            {
                get { return role.CustomersShowAgedListReport; }
                set
                {
                    role.CustomersShowAgedListReport = value;
                }
            }

            /// <summary>
            /// Account History report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Account History Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowAccountHistoryReport
            {
                get { return role.CustomersShowAccountHistoryReport; }
                set
                {
                    role.CustomersShowAccountHistoryReport = value;
                }
            }

            /// <summary>
            /// Account Statements report flag. It is a separate role member from
            /// CustomersShowStatementReport above.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Account Statements Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowAccountStatementsReport
            {
                get { return role.CustomersShowAccountStatementsReport; }
                set
                {
                    role.CustomersShowAccountStatementsReport = value;
                }
            }

            /// <summary>
            /// Credit report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Credit Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowCreditReport
            {
                get { return role.CustomersShowCreditReport; }
                set
                {
                    role.CustomersShowCreditReport = value;
                }
            }

            /// <summary>
            /// The property name is used as it stands and must match the role member exactly. The
            /// DisplayName text is independent of that spelling.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Outstanding Charge List Report"), DefaultValue(true), ReadOnly(false)]
            public bool CustomersShowOustandingChargeListReport
            {
                get { return role.CustomersShowOustandingChargeListReport; }
                set
                {
                    role.CustomersShowOustandingChargeListReport = value;
                }
            }
        }

        /// <summary>
        /// Three appointment flags, create, delete and edit, all under "(General)" and defaulting
        /// to true.
        /// </summary>
        public class Appointments
        {
            /// <summary>
            /// Set by the constructor from the role that RoleWrapper passes in.
            /// </summary>
            Role role;

            public Appointments(Role role)
            {
                this.role = role;
            }

            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Appointment"), DefaultValue(true), ReadOnly(false)]
            public bool AppointmentsCanCreate
            {
                // Reads straight from the role, with no cached copy in this class.
                get { return role.AppointmentsCanCreate; }
                set
                {
                    role.AppointmentsCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Appointment defaults to true, unlike the Advanced order flags, which default
            /// to false.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Appointment"), DefaultValue(true), ReadOnly(false)]
            public bool AppointmentsCanDelete
            {
                get { return role.AppointmentsCanDelete; }
                set
                {
                    role.AppointmentsCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Appointment, the last of the three.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Appointment"), DefaultValue(true), ReadOnly(false)]
            public bool AppointmentsCanEdit
            {
                get { return role.AppointmentsCanEdit; }
                set
                {
                    role.AppointmentsCanEdit = value;
                }
            }
        }

        /// <summary>
        /// Four supplier flags. Create, delete and edit are under "(General)", and the list report
        /// is under "Reports".
        /// </summary>
        public class Suppliers
        {
            /// <summary>
            /// The only field in this group.
            /// </summary>
            Role role;

            public Suppliers(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// Create Supplier, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Supplier"), DefaultValue(true), ReadOnly(false)]
            public bool SuppliersCanCreate
            {
                get { return role.SuppliersCanCreate; }
                set
                {
                    role.SuppliersCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Supplier, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Supplier"), DefaultValue(true), ReadOnly(false)]
            public bool SuppliersCanDelete
            {
                get { return role.SuppliersCanDelete; }
                set
                {
                    role.SuppliersCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Supplier, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Supplier"), DefaultValue(true), ReadOnly(false)]
            public bool SuppliersCanEdit
            {
                get { return role.SuppliersCanEdit; }
                set
                {
                    role.SuppliersCanEdit = value;
                }
            }

            /// <summary>
            /// The label "Show List Report" also appears in Customers and Technicians. The property
            /// and role member here are distinct, so each area's list report is switched
            /// separately.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show List Report"), DefaultValue(true), ReadOnly(false)]
            public bool SuppliersShowListReport
            {
                get { return role.SuppliersShowListReport; }
                set
                {
                    role.SuppliersShowListReport = value;
                }
            }
        }

        /// <summary>
        /// Seven stock flags. Create, delete and edit are under "(General)", and four report flags
        /// are under "Reports". Property and role member names begin with "Stock".
        /// </summary>
        public class Stocks
        {
            /// <summary>
            /// The only field; it is not reassigned after construction.
            /// </summary>
            Role role;

            public Stocks(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// Create Stock, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Stock"), DefaultValue(true), ReadOnly(false)]
            public bool StockCanCreate
            {
                get { return role.StockCanCreate; }
                set
                {
                    role.StockCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Stock, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Stock"), DefaultValue(true), ReadOnly(false)]
            public bool StockCanDelete
            {
                get { return role.StockCanDelete; }
                set
                {
                    role.StockCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Stock, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Stock"), DefaultValue(true), ReadOnly(false)]
            public bool StockCanEdit
            {
                get { return role.StockCanEdit; }
                set
                {
                    role.StockCanEdit = value;
                }
            }

            /// <summary>
            /// Gross Margin report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Gross Margin Report"), DefaultValue(true), ReadOnly(false)]
            public bool StockShowGrossMarginReport
            {
                get { return role.StockShowGrossMarginReport; }
                set
                {
                    role.StockShowGrossMarginReport = value;
                }
            }

            /// <summary>
            /// Location List report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Location List Report"), DefaultValue(true), ReadOnly(false)]
            public bool StockShowLocationListReport
            {
                get { return role.StockShowLocationListReport; }
                set
                {
                    role.StockShowLocationListReport = value;
                }
            }

            /// <summary>
            /// Price Book report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Price Book Report"), DefaultValue(true), ReadOnly(false)]
            public bool StockShowPriceBookReport
            {
                get { return role.StockShowPriceBookReport; }
                set
                {
                    role.StockShowPriceBookReport = value;
                }
            }

            /// <summary>
            /// The label comes from DisplayName alone. The getter and setter work on
            /// StockShowSalesHistoryReport of the role.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Price History Report"), DefaultValue(true), ReadOnly(false)]
            public bool StockShowSalesHistoryReport
            {
                get { return role.StockShowSalesHistoryReport; }
                set
                {
                    role.StockShowSalesHistoryReport = value;
                }
            }
        }

        /// <summary>
        /// Seven service item flags in three categories: General for create, delete and edit; Tabs
        /// for orders, sales history and appointments; and Reports for the history report.
        /// </summary>
        public class ServiceItems
        {
            /// <summary>
            /// Set once by the constructor.
            /// </summary>
            Role role;

            public ServiceItems(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// Create Service Item, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Service Item"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsCanCreate
            {
                get { return role.ServiceItemsCanCreate; }
                set
                {
                    role.ServiceItemsCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Service Item, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Service Item"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsCanDelete
            {
                get { return role.ServiceItemsCanDelete; }
                set
                {
                    role.ServiceItemsCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Service Item, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Service Item"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsCanEdit
            {
                get { return role.ServiceItemsCanEdit; }
                set
                {
                    role.ServiceItemsCanEdit = value;
                }
            }

            /// <summary>
            /// The Tabs category again refers to views inside the service item area. These are
            /// separate role members from the customer Tabs flags with the same labels.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Orders"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsShowOrders
            {
                get { return role.ServiceItemsShowOrders; }
                set
                {
                    role.ServiceItemsShowOrders = value;
                }
            }

            /// <summary>
            /// Sales History inside service items. It is a separate member from
            /// CustomersShowSalesHistory.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Sales History"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsShowSalesHistory
            {
                get { return role.ServiceItemsShowSalesHistory; }
                set
                {
                    role.ServiceItemsShowSalesHistory = value;
                }
            }

            /// <summary>
            /// Appointments inside service items. It is a separate member from
            /// CustomersShowAppointments.
            /// </summary>
            [System.ComponentModel.Category("Tabs")]
            [System.ComponentModel.DisplayName("Show Appointments"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsShowAppointments
            {
                get { return role.ServiceItemsShowAppointments; }
                set
                {
                    role.ServiceItemsShowAppointments = value;
                }
            }


            /// <summary>
            /// History report, the only Reports flag in this group.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show History Report"), DefaultValue(true), ReadOnly(false)]
            public bool ServiceItemsShowHistoryReport
            {
                get { return role.ServiceItemsShowHistoryReport; }
                set
                {
                    role.ServiceItemsShowHistoryReport = value;
                }
            }


        }


        /// <summary>
        /// Three flags for other items, create, delete and edit, all under "(General)" with default
        /// true. Property names start with "OtherItems".
        /// </summary>
        public class Others
        {
            /// <summary>
            /// The stored role; every property forwards to it.
            /// </summary>
            Role role;

            public Others(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// Create Other Item.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Other Item"), DefaultValue(true), ReadOnly(false)]
            public bool OtherItemsCanCreate
            {
                get { return role.OtherItemsCanCreate; }
                set
                {
                    role.OtherItemsCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Other Item.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Other Item"), DefaultValue(true), ReadOnly(false)]
            public bool OtherItemsCanDelete
            {
                get { return role.OtherItemsCanDelete; }
                set
                {
                    role.OtherItemsCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Other Item.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Other Item"), DefaultValue(true), ReadOnly(false)]
            public bool OtherItemsCanEdit
            {
                get { return role.OtherItemsCanEdit; }
                set
                {
                    role.OtherItemsCanEdit = value;
                }
            }
        }

        /// <summary>
        /// Three paid-out flags, create, delete and edit, all under "(General)" with default true,
        /// and with no report or tab flags.
        /// </summary>
        public class PaidOuts
        {
            /// <summary>
            /// The stored role for the paid-out flags.
            /// </summary>
            Role role;

            public PaidOuts(Role role)
            {
                this.role = role;
            }


            /// <summary>
            /// Create Paid Out Item, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Paid Out Item"), DefaultValue(true), ReadOnly(false)]
            public bool PaidOutsCanCreate
            {
                get { return role.PaidOutsCanCreate; }
                set
                {
                    role.PaidOutsCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Paid Out Item, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Paid Out Item"), DefaultValue(true), ReadOnly(false)]
            public bool PaidOutsCanDelete
            {
                get { return role.PaidOutsCanDelete; }
                set
                {
                    role.PaidOutsCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Paid Out Item, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Paid Out Item"), DefaultValue(true), ReadOnly(false)]
            public bool PaidOutsCanEdit
            {
                get { return role.PaidOutsCanEdit; }
                set
                {
                    role.PaidOutsCanEdit = value;
                }
            }


        }

        /// <summary>
        /// Six technician flags. Create, delete and edit are under "(General)", the rate display is
        /// under "Advanced", and there are two report flags under "Reports".
        /// </summary>
        public class Technicians
        {
            /// <summary>
            /// Set by the constructor and used by every property.
            /// </summary>
            Role role;

            public Technicians(Role role)
            {
                this.role = role;
            }


            /// <summary>
            /// Create Technician, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Create Technician"), DefaultValue(true), ReadOnly(false)]
            public bool TechniciansCanCreate
            {
                get { return role.TechniciansCanCreate; }
                set
                {
                    role.TechniciansCanCreate = value;
                }
            }

            /// <summary>
            /// Delete Technician, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Delete Technician"), DefaultValue(true), ReadOnly(false)]
            public bool TechniciansCanDelete
            {
                get { return role.TechniciansCanDelete; }
                set
                {
                    role.TechniciansCanDelete = value;
                }
            }

            /// <summary>
            /// Edit Technician, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Edit Technician"), DefaultValue(true), ReadOnly(false)]
            public bool TechniciansCanEdit
            {
                get { return role.TechniciansCanEdit; }
                set
                {
                    role.TechniciansCanEdit = value;
                }
            }

            /// <summary>
            /// Unlike the Advanced flags in Orders, this one defaults to true, so showing rates is
            /// the unchanged state in an editor.
            /// </summary>
            [System.ComponentModel.Category("Advanced")]
            [System.ComponentModel.DisplayName("Show Rate/Hours Day"), DefaultValue(true), ReadOnly(false)]
            public bool TechniciansShowRate
            {
                get { return role.TechniciansShowRate; }
                set
                {
                    role.TechniciansShowRate = value;
                }
            }

            /// <summary>
            /// Efficiency report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Efficiency Report"), DefaultValue(true), ReadOnly(false)]
            public bool TechniciansShowEfficiencyReport
            {
                get { return role.TechniciansShowEfficiencyReport; }
                set
                {
                    role.TechniciansShowEfficiencyReport = value;
                }
            }

            /// <summary>
            /// Technician list report, separate from the supplier and customer list report flags.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show List Report"), DefaultValue(true), ReadOnly(false)]
            public bool TechniciansShowListReport
            {
                get { return role.TechniciansShowListReport; }
                set
                {
                    role.TechniciansShowListReport = value;
                }
            }
        }

        /// <summary>
        /// Eighteen management flags: thirteen under "(General)" and five under "Reports". Only Can
        /// Set Balance Forward defaults to false.
        /// </summary>
        public class Management
        {
            /// <summary>
            /// The single field; every property reads and writes through it.
            /// </summary>
            Role role;

            public Management(Role role)
            {
                this.role = role;
            }

            /// <summary>
            /// Additional Fees visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Additional Fees"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowAdditionalFees
            {
                get { return role.ManagementShowAdditionalFees; }
                set
                {
                    role.ManagementShowAdditionalFees = value;
                }
            }

            /// <summary>
            /// Credit Cards visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Credit Cards"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowCreditCards
            {
                get { return role.ManagementShowCreditCards; }
                set
                {
                    role.ManagementShowCreditCards = value;
                }
            }

            /// <summary>
            /// Custom Fields visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Custom Fields"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowCustomFields
            {
                get { return role.ManagementShowCustomFields; }
                set
                {
                    role.ManagementShowCustomFields = value;
                }
            }

            /// <summary>
            /// Labour Items visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Labour Items"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowLabourItems
            {
                get { return role.ManagementShowLabourItems; }
                set
                {
                    role.ManagementShowLabourItems = value;
                }
            }

            /// <summary>
            /// Labour Price Change visibility. It is a separate member from the Stock Price Change
            /// flag below.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Labour Price Change"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowLabourPriceChange
            {
                get { return role.ManagementShowLabourPriceChange; }
                set
                {
                    role.ManagementShowLabourPriceChange = value;
                }
            }

            /// <summary>
            /// The only "Can" flag in Management and its only false default. An editor shows a role
            /// that may set a balance forward as changed from the default.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Can Set Balance Forward"), DefaultValue(false), ReadOnly(false)]
            public bool ManagementCanSetBalanceForward
            {
                get { return role.ManagementCanSetBalanceForward; }
                set
                {
                    role.ManagementCanSetBalanceForward = value;
                }
            }

            /// <summary>
            /// Options visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Options"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowOptions
            {
                get { return role.ManagementShowOptions; }
                set
                {
                    role.ManagementShowOptions = value;
                }
            }

            /// <summary>
            /// Stored like every other flag. Nothing in this class checks it before an edit is made
            /// through RoleWrapper.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Roles"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowRoles
            {
                get { return role.ManagementShowRoles; }
                set
                {
                    role.ManagementShowRoles = value;
                }
            }

            /// <summary>
            /// Sales Categories visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Sales Categories"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowSalesCategories
            {
                get { return role.ManagementShowSalesCategories; }
                set
                {
                    role.ManagementShowSalesCategories = value;
                }
            }

            /// <summary>
            /// Stock Categories visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Stock Categories"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowStockCategories
            {
                get { return role.ManagementShowStockCategories; }
                set
                {
                    role.ManagementShowStockCategories = value;
                }
            }

            /// <summary>
            /// Stock Price Change visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Stock Price Change"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowStockPriceChange
            {
                get { return role.ManagementShowStockPriceChange; }
                set
                {
                    role.ManagementShowStockPriceChange = value;
                }
            }


            /// <summary>
            /// Tax Profiles visibility, default true.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Tax Profiles"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowTaxProfiles
            {
                get { return role.ManagementShowTaxProfiles; }
                set
                {
                    role.ManagementShowTaxProfiles = value;
                }
            }

            /// <summary>
            /// Users visibility, the last of the thirteen General flags.
            /// </summary>
            [System.ComponentModel.Category("(General)")]
            [System.ComponentModel.DisplayName("Show Users"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowUsers
            {
                get { return role.ManagementShowUsers; }
                set
                {
                    role.ManagementShowUsers = value;
                }
            }

            /// <summary>
            /// Reconciliation report flag, the first of five report flags that all default to true.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Reconciliation Report"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowReconciliationReport
            {
                get { return role.ManagementShowReconciliationReport; }
                set
                {
                    role.ManagementShowReconciliationReport = value;
                }
            }

            /// <summary>
            /// Inspections Due report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Inspections Due Report"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowInspectionsDueReport
            {
                get { return role.ManagementShowInspectionsDueReport; }
                set
                {
                    role.ManagementShowInspectionsDueReport = value;
                }
            }

            /// <summary>
            /// Labour Code List report flag.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Labour Code List Report"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowLabourCodeListReport
            {
                get { return role.ManagementShowLabourCodeListReport; }
                set
                {
                    role.ManagementShowLabourCodeListReport = value;
                }
            }

            /// <summary>
            /// Sales Category List report flag. It is a separate member from
            /// ManagementShowSalesCategories above.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Sales Category List Report"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowSalesCategoryListReport
            {
                get { return role.ManagementShowSalesCategoryListReport; }
                set
                {
                    role.ManagementShowSalesCategoryListReport = value;
                }
            }

            /// <summary>
            /// Unresolved Attention Items report flag, the last property in the wrapper. Like every
            /// other one, it forwards get and set to the role unchanged.
            /// </summary>
            [System.ComponentModel.Category("Reports")]
            [System.ComponentModel.DisplayName("Show Unresolved Attention Items Report"), DefaultValue(true), ReadOnly(false)]
            public bool ManagementShowUnresolvedAttentionItemsReport
            {
                get { return role.ManagementShowUnresolvedAttentionItemsReport; }
                set
                {
                    role.ManagementShowUnresolvedAttentionItemsReport = value;
                }
            }


        }



    }
}
