/*
 * Creates and seeds the database behind a static connection string, using one lazily built data
 * context that every method here shares. CheckDatabase sets the connection string and then runs
 * three separate checks. It fills in table names when that table is empty, creates and
 * authenticates an admin user when no user exists, and, unless told to skip, provisions two sites
 * when none exist. ProvisionSite builds a site in stages and commits each stage on its own before
 * moving on. Its role step gives the administrator role to the user whose Id matches
 * Core.AuthenticatedUserId, so it depends on a user having been authenticated first.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Reflection;
using log4net;
using MelriVio.Data;
using MelriVio.Properties;

namespace MelriVio
{
    /// <summary>
    /// Provides the objects used to interact with the local database and methods to perform structure changes and provisioning.
    /// </summary>
    public class Database
    {
        /// <summary>
        /// Stores the connection string to the local database.
        /// </summary>
        private static string connectionString;

        /// <summary>
        /// Instance of the MelriVio data context.
        /// </summary>
        private static DataContext dataContext;

        /// <summary>
        /// Logger named after the declaring type, found by reflection, so the log4net category
        /// follows the class.
        /// </summary>
        private static readonly ILog log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

        /// <summary>
        /// Gets or sets the local database connection string.
        /// </summary>
        public static string ConnectionString
        {
            get
            {
                return connectionString;
            }
            set
            {
                // Only a changed value drops the cached context, so the next DataContext access
                // builds a fresh one on the new string. Assigning the same string again keeps the
                // existing context and any changes it is tracking.
                if (connectionString != value)
                {
                    connectionString = value;
                    dataContext = null;
                }
            }
        }

        /// <summary>
        /// Creates or opens an instance of the database context.
        /// </summary>
        private static DataContext DataContext
        {
            get
            {
                if (dataContext == null)
                {
                    // Built on first access from whatever ConnectionString holds at that moment.
                    // Every provisioning method reuses this one instance, so objects inserted in
                    // one step are still tracked when later steps link to them.
                    dataContext = new DataContext(ConnectionString);
                }

                return dataContext;
            }
        }

        /// <summary>
        /// Checks the provisioning state of the database and provisions any missing component.
        /// </summary>
        /// <param name="connectionString">Connection string to the database.</param>
        public static void CheckDatabase(string connectionString)
        {
            // Forwards with skipSiteCheck set to false, so this overload also seeds sites when the
            // Sites table is empty.
            CheckDatabase(false, connectionString);
        }

        /// <summary>
        /// Checks the provisioning state of the database and provisions any missing component.
        /// </summary>
        /// <param name="skipSiteCheck">Indicates if the presence of a site should be skipped.</param>
        /// <param name="connectionString">Connection string to the database.</param>
        public static void CheckDatabase(bool skipSiteCheck, string connectionString)
        {
            // Goes through the property setter, so passing a different string than last time
            // throws away the cached context before any query runs.
            ConnectionString = connectionString;

            // Each of these checks stands alone, and Count() sends a count query. For example, a
            // database that already has table names and users but no sites only gets the two
            // sites.
            if (DataContext.TableNames.Count() == 0) { ProvisionTableNames(); }
            // The admin user is created only when the Users table is completely empty. That path
            // also authenticates the admin, which is what later lets ProvisionAdminRole find a
            // user through Core.AuthenticatedUserId.
            if (DataContext.Users.Count() == 0) { ProvisionAdminUser(); }
            // Sites are seeded only when none exist and skipSiteCheck is false. When skipSiteCheck
            // is true, no site is created even on an empty database.
            if (!skipSiteCheck && DataContext.Sites.Count() == 0)
            {
                // Both sites run through the full ProvisionSite sequence, training site first.
                // Each run assigns its new administrator role to the same authenticated user, so
                // the user's Role ends up pointing at the second site's administrator role.
                ProvisionSite(Resources.DefaultTrainingSiteName, Resources.DefaultTrainingCompanyName);
                ProvisionSite(Resources.DefaultNewSiteName, Resources.DefaultNewCompanyName);
            }
        }

        /// <summary>
        /// Provisions the names for all tables.
        /// </summary>
        private static void ProvisionTableNames()
        {
            log.Debug("Starting to provision table names.");

            // Eight rows are added here. Customers, ServiceItems and Suppliers get 10 custom
            // fields and the other five tables get 5. Name holds the table identifier, and
            // FriendlyName holds the text shown for it.
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "Customers", FriendlyName = "Customers", CustomFieldsCount = 10 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "OrderHeader", FriendlyName = "Orders", CustomFieldsCount = 5 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "OtherItems", FriendlyName = "Other Items", CustomFieldsCount = 5 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "SalesCategories", FriendlyName = "Sales Categories", CustomFieldsCount = 5 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "ServiceItems", FriendlyName = "Service Items", CustomFieldsCount = 10 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "StockItems", FriendlyName = "Stock Items", CustomFieldsCount = 5 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "Suppliers", FriendlyName = "Suppliers", CustomFieldsCount = 10 });
            DataContext.TableNames.InsertOnSubmit(new TableName() { Name = "Technicians", FriendlyName = "Technicians", CustomFieldsCount = 5 });

            // One submit inserts all eight pending rows as a single batch.
            DataContext.SubmitChanges();

            log.Debug("Completed provisioning table names.");
        }

        /// <summary>
        /// Provisions an initialises the admin user.
        /// </summary>
        private static void ProvisionAdminUser()
        {
            // This method runs only when CheckDatabase finds no users.
            log.Debug("Starting to provision admin user.");

            //The admin user is provisioned separate from the site, so it is not assigned a role at this point
            //The admin user is assigned its own special administrator site role when provisioning the site.
            //The user will be authenticated at the end of this process
            User adminUser = new User();
            // The stored password is User.Hash applied to the user name itself, so the first logon
            // uses the user name as the password.
            adminUser.UserName = "admin";
            adminUser.Password = User.Hash(adminUser.UserName);
            // IsSystem marks this account as built in, the same flag given to the seeded roles,
            // categories and types.
            adminUser.IsSystem = true;

            // The user is inserted and committed before Authenticate is called, so the row is
            // already in the database at that point.
            DataContext.Users.InsertOnSubmit(adminUser);

            DataContext.SubmitChanges();

            log.Debug("Completed provisioning admin user.");

            log.Debug("Logging on admin user.");

            //Authenticate admin user
            adminUser.Authenticate(adminUser.UserName);

            log.Debug("Admin user authenticated and logged on.");
        }

        /// <summary>
        /// Provisions site roles.
        /// </summary>
        /// <param name="site">This site for which roles are being provisioned.</param>
        private static void ProvisionRoles(Site site)
        {
            // Roles are created in the order administrator, manager, user. Each helper commits its
            // own role.
            log.DebugFormat("Starting to provision roles for site '{0}'.", site.Name);

            // The administrator role must come first because it also gives the role to the
            // authenticated user.
            ProvisionAdminRole(site);
            ProvisionManagerRole(site);
            ProvisionUserRole(site);

            // Each helper has already submitted, so this call only commits changes left pending in
            // the shared context.
            DataContext.SubmitChanges();

            log.DebugFormat("Completed provisioning roles for site '{0}'.", site.Name);
        }

        /// <summary>
        /// Provisions the admin site role and assigns the administrator user to the role.
        /// </summary>
        /// <param name="site">This site for which roles are being provisioned.</param>
        private static void ProvisionAdminRole(Site site)
        {
            log.DebugFormat("Starting to provision admin role for site '{0}'.", site.Name);

            // Every permission and tab flag is set to true, giving this role full access on its
            // site.
            Role adminRole = new Role()
            {
                Name = Role.Administrator,
                FriendlyName = Role.Administrator,
                IsSystem = true,
                Site = site,
                ShowAppointmentsTab = true,
                ShowCustomersTab = true,
                ShowManagementTab = true,
                ShowOrdersTab = true,
                ShowOtherTab = true,
                ShowServiceItemsTab = true,
                ShowStockTab = true,
                ShowSuppliersTab = true,
                ShowTechniciansTab = true,
                OrdersCanCreateEstimate = true,
                OrdersCanCreateOrder = true,
                OrdersCanCredit = true,
                OrdersCanVoid = true,
                OrdersCanCreateInvoice = true,
                OrdersCanEditEstimate = true,
                OrdersCanEditOrder = true,
                CustomersCanAcceptPayment = true,
                CustomersCanApplyInterest = true,
                CustomersCanCreate = true,
                CustomersCanDelete = true,
                CustomersCanEdit = true,
                CustomersShowAccountsReceivable = true,
                CustomersShowAppointments = true,
                CustomersShowOrders = true,
                CustomersShowSalesHistory = true,
                CustomersShowServiceItems = true,
                CustomersCanChangeAddress = true,
                CustomersCanChangeFinancials = true,
                CustomersCanChangeName = true,
                CustomersCanChangeTelephone = true,
                CustomersShowAccountHistoryReport = true,
                CustomersShowAccountStatementsReport = true,
                CustomersShowAgedListReport = true,
                CustomersShowChargeReport = true,
                CustomersShowCreditReport = true,
                CustomersShowListReport = true,
                CustomersShowStatementReport = true,
                CustomersShowOustandingChargeListReport = true,
                AppointmentsCanCreate = true,
                AppointmentsCanDelete = true,
                AppointmentsCanEdit = true,
                SuppliersCanCreate = true,
                SuppliersCanDelete = true,
                SuppliersCanEdit = true,
                StockCanCreate = true,
                StockCanDelete = true,
                StockCanEdit = true,
                ServiceItemsCanCreate = true,
                ServiceItemsCanDelete = true,
                ServiceItemsCanEdit = true,
                OtherItemsCanCreate = true,
                OtherItemsCanDelete = true,
                OtherItemsCanEdit = true,
                TechniciansCanCreate = true,
                TechniciansCanDelete = true,
                TechniciansCanEdit = true,
                TechniciansShowRate = true,
                ServiceItemsShowAppointments = true,
                ServiceItemsShowOrders = true,
                ServiceItemsShowSalesHistory = true,
                ServiceItemsShowHistoryReport = true,
                ManagementCanSetBalanceForward = true,
                ManagementShowAdditionalFees = true,
                ManagementShowCreditCards = true,
                ManagementShowCustomFields = true,
                ManagementShowLabourItems = true,
                ManagementShowLabourPriceChange = true,
                ManagementShowOptions = true,
                ManagementShowRoles = true,
                ManagementShowSalesCategories = true,
                ManagementShowStockPriceChange = true,
                ManagementShowTaxProfiles = true,
                ManagementShowUsers = true,
                ManagementShowSalesCategoryListReport = true,
                ManagementShowReconciliationReport = true,
                ManagementShowInspectionsDueReport = true,
                ManagementShowLabourCodeListReport = true,
                ManagementShowUnresolvedAttentionItemsReport = true,
                ManagementShowVoidsReport = true,
                ManagementShowStockCategories = true,
                SuppliersShowListReport = true,
                StockShowPriceBookReport = true,
                StockShowGrossMarginReport = true,
                StockShowLocationListReport = true,
                StockShowSalesHistoryReport = true,
                TechniciansShowListReport = true,
                TechniciansShowEfficiencyReport = true,
                PaidOutsCanCreate = true,
                PaidOutsCanDelete = true,
                PaidOutsCanEdit = true
            };

            // The role is linked to the given site through its Site property and committed before
            // the user lookup below.
            DataContext.Roles.InsertOnSubmit(adminRole);

            DataContext.SubmitChanges();

            log.DebugFormat("Completed provisioning admin role for site '{0}'.", site.Name);

            //Assign admin role to admin user
            User adminUser = DataContext.Users.Where(p => p.Id == Core.AuthenticatedUserId).FirstOrDefault();

            // The user is found by matching Core.AuthenticatedUserId. The role link therefore
            // depends on a user being authenticated and present in Users. On a first run,
            // ProvisionAdminUser arranges this.
            adminUser.Role = adminRole;

            // A second submit saves the user's new role link.
            DataContext.SubmitChanges();

            log.DebugFormat("Successfully assigned admin role for site '{0}'.", site.Name);
        }

        /// <summary>
        /// Provisions the manager site role.
        /// </summary>
        /// <param name="site">This site for which roles are being provisioned.</param>
        private static void ProvisionManagerRole(Site site)
        {
            log.DebugFormat("Starting to provision manager role for site '{0}'.", site.Name);

            // Matches the administrator role except that ManagementShowCustomFields,
            // ManagementShowOptions, ManagementShowRoles and ManagementShowUsers are false.
            // Managers keep every other tab, action and report.
            DataContext.Roles.InsertOnSubmit(new Role() 
            { 
                Name = Role.Manager, 
                FriendlyName = Role.Manager,
                IsSystem = true,
                Site = site,
                ShowAppointmentsTab = true, 
                ShowCustomersTab = true, 
                ShowManagementTab = true, 
                ShowOrdersTab = true, 
                ShowOtherTab = true, 
                ShowServiceItemsTab = true, 
                ShowStockTab = true, 
                ShowSuppliersTab = true, 
                ShowTechniciansTab = true,
                OrdersCanCreateEstimate = true,
                OrdersCanCreateOrder = true,
                OrdersCanCredit = true,
                OrdersCanVoid = true, 
                OrdersCanCreateInvoice = true, 
                OrdersCanEditEstimate = true,
                OrdersCanEditOrder = true, 
                CustomersCanAcceptPayment = true,
                CustomersCanApplyInterest = true,
                CustomersCanCreate = true, 
                CustomersCanDelete = true, 
                CustomersCanEdit = true, 
                CustomersShowAccountsReceivable = true, 
                CustomersShowAppointments = true, 
                CustomersShowOrders = true, 
                CustomersShowSalesHistory = true, 
                CustomersShowServiceItems = true,
                CustomersCanChangeAddress = true,
                CustomersCanChangeFinancials = true,
                CustomersCanChangeName = true,
                CustomersCanChangeTelephone = true,
                CustomersShowAccountHistoryReport = true,
                CustomersShowAccountStatementsReport = true,
                CustomersShowAgedListReport = true,
                CustomersShowChargeReport = true,
                CustomersShowCreditReport = true,
                CustomersShowListReport = true,
                CustomersShowStatementReport = true,
                CustomersShowOustandingChargeListReport = true,
                AppointmentsCanCreate = true, 
                AppointmentsCanDelete = true, 
                AppointmentsCanEdit = true, 
                SuppliersCanCreate = true, 
                SuppliersCanDelete = true, 
                SuppliersCanEdit = true, 
                StockCanCreate = true, 
                StockCanDelete = true, 
                StockCanEdit = true, 
                ServiceItemsCanCreate = true, 
                ServiceItemsCanDelete = true, 
                ServiceItemsCanEdit = true, 
                OtherItemsCanCreate = true, 
                OtherItemsCanDelete = true, 
                OtherItemsCanEdit = true, 
                TechniciansCanCreate = true, 
                TechniciansCanDelete = true, 
                TechniciansCanEdit = true,
                TechniciansShowRate = true,
                ServiceItemsShowAppointments = true,
                ServiceItemsShowOrders = true,
                ServiceItemsShowSalesHistory = true,
                ServiceItemsShowHistoryReport = true,
                ManagementCanSetBalanceForward = true,
                ManagementShowAdditionalFees = true, 
                ManagementShowCreditCards = true, 
                ManagementShowCustomFields = false, 
                ManagementShowLabourItems = true, 
                ManagementShowLabourPriceChange = true, 
                ManagementShowOptions = false, 
                ManagementShowRoles = false, 
                ManagementShowSalesCategories = true, 
                ManagementShowStockPriceChange = true, 
                ManagementShowTaxProfiles = true, 
                ManagementShowUsers = false,
                ManagementShowStockCategories = true,
                SuppliersShowListReport = true,
                StockShowPriceBookReport = true,
                StockShowGrossMarginReport = true,
                StockShowLocationListReport = true,
                StockShowSalesHistoryReport = true,
                TechniciansShowListReport = true,
                TechniciansShowEfficiencyReport = true,
                ManagementShowSalesCategoryListReport = true,
                ManagementShowReconciliationReport = true,
                ManagementShowInspectionsDueReport = true,
                ManagementShowLabourCodeListReport = true,
                ManagementShowUnresolvedAttentionItemsReport = true,
                ManagementShowVoidsReport = true,
                PaidOutsCanCreate = true,
                PaidOutsCanDelete = true,
                PaidOutsCanEdit = true 
            });

            // Committed on its own so the manager role is saved before the user role is built.
            DataContext.SubmitChanges();

            log.DebugFormat("Completed provisioning manager role for site '{0}'.", site.Name);
        }

        /// <summary>
        /// Provisions the user site role.
        /// </summary>
        /// <param name="site">This site for which roles are being provisioned.</param>
        private static void ProvisionUserRole(Site site)
        {
            log.DebugFormat("Starting to provision user role for site '{0}'.", site.Name);

            // A restricted role with no management tab. Credits, customer deletion, interest and
            // financial changes are off, and suppliers, stock and technicians are read only.
            // Report and category flags not set here, such as StockShowPriceBookReport or
            // ManagementShowVoidsReport, keep the Role type's default values.
            DataContext.Roles.InsertOnSubmit(new Role() 
            { 
                Name = Role.User, 
                FriendlyName = Role.User,
                IsSystem = true,
                Site = site,
                ShowAppointmentsTab = true, 
                ShowCustomersTab = true, 
                ShowOrdersTab = true, 
                ShowOtherTab = true, 
                ShowServiceItemsTab = true, 
                ShowStockTab = true, 
                ShowSuppliersTab = true, 
                ShowTechniciansTab = true,
                OrdersCanCreateEstimate = true,
                OrdersCanCreateOrder = true,
                OrdersCanCredit = false,
                OrdersCanVoid = true, 
                OrdersCanCreateInvoice = true, 
                OrdersCanEditEstimate = true,
                OrdersCanEditOrder = true, 
                CustomersCanAcceptPayment = true,
                CustomersCanApplyInterest = false,
                CustomersCanCreate = true, 
                CustomersCanDelete = false, 
                CustomersCanEdit = true, 
                CustomersShowAccountsReceivable = false, 
                CustomersShowAppointments = true, 
                CustomersShowOrders = true, 
                CustomersShowSalesHistory = false, 
                CustomersShowServiceItems = true,
                CustomersCanChangeAddress = true,
                CustomersCanChangeFinancials = false,
                CustomersCanChangeName = true,
                CustomersCanChangeTelephone = true,
                CustomersShowAccountHistoryReport = false,
                CustomersShowAccountStatementsReport = false,
                CustomersShowAgedListReport = false,
                CustomersShowChargeReport = false,
                CustomersShowCreditReport = false,
                CustomersShowListReport = false,
                CustomersShowStatementReport = true,
                CustomersShowOustandingChargeListReport = false,
                AppointmentsCanCreate = true, 
                AppointmentsCanDelete = true, 
                AppointmentsCanEdit = true, 
                SuppliersCanCreate = false, 
                SuppliersCanDelete = false, 
                SuppliersCanEdit = false, 
                StockCanCreate = false, 
                StockCanDelete = false, 
                StockCanEdit = false, 
                ServiceItemsCanCreate = true, 
                ServiceItemsCanDelete = false, 
                ServiceItemsCanEdit = true,
                ServiceItemsShowHistoryReport = true,
                OtherItemsCanCreate = true, 
                OtherItemsCanDelete = false, 
                OtherItemsCanEdit = true, 
                TechniciansCanCreate = false, 
                TechniciansCanDelete = false, 
                TechniciansCanEdit = false, 
                TechniciansShowRate = false,
                ServiceItemsShowAppointments = true,
                ServiceItemsShowOrders = true,
                ServiceItemsShowSalesHistory = false,
                ManagementShowAdditionalFees = false, 
                ManagementShowCreditCards = false, 
                ManagementShowCustomFields = false, 
                ManagementShowLabourItems = false, 
                ManagementShowLabourPriceChange = false, 
                ManagementShowOptions = false, 
                ManagementShowRoles = false, 
                ManagementShowSalesCategories = false, 
                ManagementShowStockPriceChange = false, 
                ManagementShowTaxProfiles = false, 
                ManagementShowUsers = false,
                ShowManagementTab = false,
                PaidOutsCanCreate = false,
                PaidOutsCanDelete = false,
                PaidOutsCanEdit = false,
                ManagementCanSetBalanceForward = false
            });

            // Commits the user role, which completes the set of three roles for the site.
            DataContext.SubmitChanges();

            log.DebugFormat("Completed provisioning user role for site '{0}'.", site.Name);
        }

        /// <summary>
        /// Creates a site with its roles, tax profile, sales categories, company, settings,
        /// document types, schedule, labour item, supplier, transaction and payment types, and
        /// stock category, and returns it. Every stage calls SubmitChanges before the next one
        /// starts. If a later stage throws, the earlier stages stay committed.
        /// </summary>
        public static Site ProvisionSite(string name, string companyName)
        {
            log.DebugFormat("Starting to provision new site '{0}'.", name);

            //create site
            Site site = new Site();
            site.Name = name;
            // The edition comes from resource text rather than being passed in.
            site.Edition = Resources.DefaultEdition;
            
            DataContext.Sites.InsertOnSubmit(site);
            // The site is committed before the roles are created, because every role refers to it.
            DataContext.SubmitChanges();

            log.DebugFormat("Site '{0}' created.", name);

            //provision roles
            ProvisionRoles(site);

            //create default tax profile
            TaxProfile taxProfile = new TaxProfile();
            // All tax profile text and numbers come from resources.
            taxProfile.Name = Resources.DefaultTaxProfileName;
            taxProfile.Tax1Name = Resources.DefaultTax1Name;
            taxProfile.Tax2Name = Resources.DefaultTax2Name;
            // Double.Parse reads the resource text with the current culture's number format, so
            // the decimal separator in the resource must match that culture or the value is
            // misread or a FormatException is thrown.
            taxProfile.Tax1Rate = Double.Parse(Resources.DefaultTax1Value);
            taxProfile.Tax2Rate = Double.Parse(Resources.DefaultTax2Value);
            // Boolean.Parse accepts only "True" or "False", in any letter case and with
            // surrounding spaces, and throws for anything else.
            taxProfile.Tax2OnTax1 = Boolean.Parse(Resources.DefaultTax2OnTax1);

            // Adding the profile through the site's collection links it to the site, and the next
            // submit inserts it.
            site.TaxProfiles.Add(taxProfile);

            DataContext.SubmitChanges();

            log.DebugFormat("Tax profiles created for site '{0}'.", name);

            //create default sales categories
            SalesCategory labourSalesCategory = new SalesCategory() { Name = Resources.DefaultLabourSalesCategoryText, Tax1 = true, IsSystem = true, Margin = Double.Parse(Resources.DefaultGrossMargin) };
            // The labour, parts and shop supplies categories share DefaultGrossMargin. The fee,
            // discount and other categories set no Margin and keep the type's default.
            SalesCategory partSalesCategory = new SalesCategory() { Name = Resources.DefaultPartsSalesCategoryText, Tax1 = true, IsSystem = true, Margin = Double.Parse(Resources.DefaultGrossMargin) };
            SalesCategory feeSalesCategory = new SalesCategory() { Name = Resources.DefaultFeesSalesCategoryText, Tax1 = true, IsSystem = true };
            SalesCategory shopSuppliesSalesCategory = new SalesCategory() { Name = Resources.DefaultShopSuppliesCategoryText, Tax1 = true, IsSystem = true, Margin = Double.Parse(Resources.DefaultGrossMargin) };
            // The discount category is also marked Tax1, like every category created here.
            SalesCategory discountSalesCategory = new SalesCategory() { Name = Resources.DefaultDiscountCategoryText, IsSystem = true, Tax1 = true };

            // These five are kept in locals because the Setting and the default labour item below
            // refer to them. The "other" category is created inline because nothing else refers to
            // it.
            site.SalesCategories.Add(labourSalesCategory);
            site.SalesCategories.Add(partSalesCategory);
            site.SalesCategories.Add(feeSalesCategory);
            site.SalesCategories.Add(shopSuppliesSalesCategory);
            site.SalesCategories.Add(discountSalesCategory);
            site.SalesCategories.Add(new SalesCategory() { Name = Resources.DefaultOtherSalesCategoryText, IsSystem = true, Tax1 = true });

            // One submit inserts all six sales categories for the site.
            DataContext.SubmitChanges();

            log.DebugFormat("Sales categories created for site '{0}'.", name);

            //create company
            Company company = new Company();
            company.Name = companyName;
            // RegionInfo built from the current culture's LCID gives the country, and NativeName
            // is that country's name in its own language. The same value is used for
            // Setting.DefaultCountry.
            company.Country = new RegionInfo(CultureInfo.CurrentCulture.LCID).NativeName;
            site.Company = company;

            DataContext.SubmitChanges();

            // The format string puts companyName in slot {1} and the site name in slot {0}.
            log.DebugFormat("Company '{1}' created for site '{0}'.", name, companyName);

            //create company control
            CompanyControl companyControl = new CompanyControl();
            // The estimate, invoice and order counters all start at zero for a new company.
            companyControl.CurrentEstimateNumber = 0;
            companyControl.CurrentInvoiceNumber = 0;
            companyControl.CurrentOrderNumber = 0;
            // Every document prefix comes from resources, and ZeroPadLength is fixed at 4.
            companyControl.InvoicePrefix = Resources.DefaultInvoicePrefix;
            companyControl.EstimatePrefix = Resources.DefaultEstimatePrefix;
            companyControl.OrderPrefix = Resources.DefaultOrderPrefix;
            companyControl.ReceiptPrefix = Resources.DefaultReceiptPrefix;
            companyControl.CreditPrefix = Resources.DefaultCreditPrefix;
            companyControl.ZeroPadLength = 4;

            // The control hangs off the company, which was committed in the previous step.
            company.CompanyControl = companyControl;

            DataContext.SubmitChanges();

            log.DebugFormat("Company control created for company '{0}'.", companyName);

            //create setting and link default general resources
            Setting setting = new Setting();
            // New customers default to being charged and sent statements, with interest turned off
            // and interest rate and maximum charge both 0.
            setting.DefaultChargeCustomer = true;
            setting.DefaultInterestRate = 0;
            setting.DefaultSendStatement = true;
            setting.DefaultChargeInterest = false;
            setting.DefaultMaxCharge = 0;
            setting.DefaultCountry = new RegionInfo(CultureInfo.CurrentCulture.LCID).NativeName;
            // Shop supplies use the Percentage method at a rate of 5 and a maximum of 0, and are
            // booked to the shop supplies category created above.
            setting.ShopSuppliesCalculationMethod = ShopSupplyCalculation.Percentage;
            setting.ShopSuppliesRate = 5;
            setting.ShopSuppliesMax = 0;
            setting.ShopSuppliesSalesCategory = shopSuppliesSalesCategory;
            // Markup and gross margin are parsed from resources with the current culture, just
            // like the tax rates.
            setting.DefaultMarkupStock = Double.Parse(Resources.DefaultMarkup);
            setting.DefaultGrossMargin = Double.Parse(Resources.DefaultGrossMargin);
            setting.SendToPrinter = false;
            setting.EnforceManagerAccess = true;
            setting.TechnicianHourlyRate = 0;
            // A working day is 7.5 hours, and the technician hourly rate starts at 0.
            setting.TechnicianHoursPerDay = 7.5;
            // These links point at the tax profile and sales categories created earlier in this
            // call. They are the same tracked objects, so no further lookup is needed.
            setting.TaxProfile = taxProfile;
            setting.LabourSalesCategory = labourSalesCategory;
            setting.PartSalesCategory = partSalesCategory;
            setting.FeeSalesCategory = feeSalesCategory;
            setting.DiscountSalesCategory = discountSalesCategory;
            // Port 25 is the standard SMTP port.
            setting.SmtpServerPort = 25;

            // The settings are attached to the site and saved by the submit that follows.
            site.Setting = setting;

            DataContext.SubmitChanges();

            log.DebugFormat("Settings created for site '{0}'.", name);

            //create document type
            DocumentType documentType = new DocumentType();
            // The document wording comes from resources, so a new site starts with the
            // resource-file text.
            documentType.EstimateText = Resources.DefaultEstimateText;
            documentType.CreditText = Resources.DefaultCreditText;
            documentType.OrderText = Resources.DefaultOrderText;
            documentType.InvoiceText = Resources.DefaultInvoiceText;
            // Parent of a specific culture is its neutral culture. For example, a current culture
            // of "en-CA" stores "en".
            documentType.Culture = CultureInfo.CurrentCulture.Parent.Name;
            documentType.NewEstimateText = Resources.DefaultNewEstimateText;
            documentType.NewOrderText = Resources.DefaultNewOrderText;
            documentType.ConvertEstimateText = Resources.DefaultConvertEstimateText;
            documentType.OrdersText = Resources.DefaultOrdersText;
            documentType.RepairOrderText = Resources.DefaultRepairOrderText;

            // Adds one document type record to the site.
            site.DocumentTypes.Add(documentType);

            DataContext.SubmitChanges();

            log.DebugFormat("Document types created for site '{0}'.", name);

            //create resource schedule
            ResourceSchedule resourceSchedule = new ResourceSchedule() { Name = Resources.DefaultResourceScheduleName };

            // One resource schedule is created, named from resources.
            site.ResourceSchedules.Add(resourceSchedule);

            DataContext.SubmitChanges();

            log.DebugFormat("Resource schedules created for site '{0}'.", name);

            //create default labour item
            site.LabourItems.Add(new LabourItem() { Code = Resources.DefaultLabourItemCodeText, Description = Resources.DefaultLabourItemDescriptionText, SalesCategory = labourSalesCategory });

            // The default labour item uses the labour sales category, so labour sold with it falls
            // under that category's margin and Tax1 setting.
            DataContext.SubmitChanges();

            log.DebugFormat("Default labour item created for site '{0}'.", name);

            //create default supplier
            Supplier defaultSupplier = new Supplier() { Name = Resources.DefaultSupplierText };

            // A single default supplier is created, named from resources.
            site.Suppliers.Add(defaultSupplier);

            DataContext.SubmitChanges();

            log.DebugFormat("Default supplier created for site '{0}'.", name);

            //prepopulate transaction types
            site.TransactionTypes.Add(new TransactionType() { FriendlyName = Resources.TransactionTypeBalanceForward, Inactive = false, IsSystem = true, Name = "BalanceForward" });
            // Name holds fixed identifiers such as "Charge", while FriendlyName holds the text
            // from resources. The four transaction types are saved by one submit.
            site.TransactionTypes.Add(new TransactionType() { FriendlyName = Resources.TransactionTypeCharge, Inactive = false, IsSystem = true, Name = "Charge" });
            site.TransactionTypes.Add(new TransactionType() { FriendlyName = Resources.TransactionTypeCredit, Inactive = false, IsSystem = true, Name = "Credit" });
            site.TransactionTypes.Add(new TransactionType() { FriendlyName = Resources.TransactionTypePayment, Inactive = false, IsSystem = true, Name = "Payment" });

            DataContext.SubmitChanges();

            log.DebugFormat("Transaction types created for site '{0}'.", name);

            //prepopulate payment types
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeBalanceForward, Inactive = false, IsSystem = true, Name = "BalanceForward" });
            // Eight payment types take their FriendlyName from resources. The three added in the
            // loop below use their identifier as FriendlyName too.
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeCash, Inactive = false, IsSystem = true, Name = "Cash" });
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeCharge, Inactive = false, IsSystem = true, Name = "Charge" });
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeCheque, Inactive = false, IsSystem = true, Name = "Cheque" });
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeCreditCard, Inactive = false, IsSystem = true, Name = "CreditCard" });
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeDebit, Inactive = false, IsSystem = true, Name = "Debit" });
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeRedemption, Inactive = false, IsSystem = true, Name = "Redemption" });
            site.PaymentTypes.Add(new PaymentType() { FriendlyName = Resources.PaymentTypeCredit, Inactive = false, IsSystem = true, Name = "Credit" });
            // the reconciliation report lists these three by name
            foreach (string kind in new[] { "Amex", "TimExternal", "TimInternal" })
                site.PaymentTypes.Add(new PaymentType() { FriendlyName = kind, Inactive = false, IsSystem = true, Name = kind });

            // One submit inserts all eleven payment types.
            DataContext.SubmitChanges();

            log.DebugFormat("Payment types created for site '{0}'.", name);

            //prepopulate default stock category
            site.StockCategories.Add(new StockCategory() { FriendlyName = Resources.DefaultStockCategory, Inactive = false, IsSystem = true, Name = "General" });

            // The stock category is saved with the fixed Name "General" and a FriendlyName from
            // resources.
            DataContext.SubmitChanges();

            log.DebugFormat("Default stock category created for site '{0}'.", name);

            log.DebugFormat("Completed provisioning new site '{0}'.", name);

            // By this point every part of the site has been committed. The caller gets the tracked
            // Site from the shared context.
            return site;
        }
    }
}
