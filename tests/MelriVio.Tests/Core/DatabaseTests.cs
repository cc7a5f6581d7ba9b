/*
 * Checks database provisioning and the data helpers built on it, each test against a fresh
 * database from TestDatabase.Create. CheckDatabase seeds sites, roles, settings and reference
 * rows; other tests cover document numbering, password handling, edition wording and discarding
 * pending changes. Values are mostly read back through a new DataContext, so they come from the
 * database and not from the instance that wrote them. The wrapper classes take a static
 * ConnectionString and SiteId or Edition, which must be set before their lookups.
 */
using System.Linq;
using System.Threading;
using MelriVio.Data;
using Xunit;

namespace MelriVio.Tests
{
    public class DatabaseTests
    {
        [Fact]
        public void CheckDatabaseProvisionsAnEmptyDatabaseOnce()
        {
            string cs = TestDatabase.Create();
            Database.CheckDatabase(cs);
            // Run twice, so the asserts below also prove that the second call adds nothing, e.g.
            // there is still a single user.
            Database.CheckDatabase(cs);

            using (var dc = new DataContext(cs))
            {
                Assert.Equal(new[] { "Customers", "OrderHeader", "OtherItems", "SalesCategories", "ServiceItems", "StockItems", "Suppliers", "Technicians" },
                    dc.TableNames.Select(p => p.Name).ToList().OrderBy(p => p));
                User admin = dc.Users.Single();
                Assert.Equal(User.Hash("admin"), admin.Password);
                Assert.True(admin.IsSystem);

                var sites = dc.Sites.OrderBy(p => p.Id).ToList();
                // Ordered by Id, Training comes before My Shop, and the administrator's role
                // belongs to My Shop.
                Assert.Equal(new[] { "Training", "My Shop" }, sites.Select(p => p.Name));
                Assert.Equal(Role.Administrator, admin.Role.Name);
                Assert.Equal(sites[1].Id, admin.Role.SiteId);
                // Each of the two sites gets the same full set of defaults.
                foreach (Site site in sites)
                {
                    var roles = dc.Roles.Where(p => p.SiteId == site.Id).ToList();
                    Assert.Equal(new[] { Role.Administrator, Role.Manager, Role.User }, roles.Select(p => p.Name).OrderBy(p => p));
                    Assert.True(roles.Single(p => p.Name == Role.Administrator).ManagementShowUsers);
                    Assert.False(roles.Single(p => p.Name == Role.Manager).ManagementShowUsers);
                    Assert.Equal("Standard", site.Edition);
                    Assert.Null(site.Provisioned);

                    Setting setting = site.Setting;
                    Assert.Same(site.TaxProfiles.Single(), setting.TaxProfile);
                    Assert.Equal(5.0, setting.TaxProfile.Tax1Rate);
                    Assert.Equal(6, site.SalesCategories.Count);
                    Assert.Equal("Shop Supplies", setting.ShopSuppliesSalesCategory.Name);
                    Assert.Equal("Labour", setting.LabourSalesCategory.Name);
                    Assert.Same(setting.LabourSalesCategory, site.LabourItems.Single().SalesCategory);
                    Assert.Equal(ShopSupplyCalculation.Percentage, setting.ShopSuppliesCalculationMethod);
                    Assert.Equal(7.5, setting.TechnicianHoursPerDay);

                    CompanyControl control = site.Company.CompanyControl;
                    Assert.Equal("INV", control.InvoicePrefix);
                    Assert.Equal(4, control.ZeroPadLength);
                    Assert.Equal("Invoice", site.InvoiceText);
                    Assert.Equal(new[] { "BalanceForward", "Charge", "Credit", "Payment" }, site.TransactionTypes.Select(p => p.Name).OrderBy(p => p));
                    Assert.Equal(11, site.PaymentTypes.Count);
                    Assert.Equal("General", site.StockCategories.Single().Name);
                    Assert.Single(site.Suppliers);
                    Assert.Single(site.ResourceSchedules);
                }

                TransactionTypeWrapper.ConnectionString = cs;
                // GetId resolves the kind by name within the site set here, so the two wrappers
                // below are checked against different sites; Unknown yields 0.
                TransactionTypeWrapper.SiteId = sites[1].Id;
                Assert.Equal(sites[1].TransactionTypes.Single(p => p.Name == "Charge").Id, TransactionTypeWrapper.GetId(TransactionTypeKind.Charge));
                PaymentTypeWrapper.ConnectionString = cs;
                PaymentTypeWrapper.SiteId = sites[0].Id;
                Assert.Equal(sites[0].PaymentTypes.Single(p => p.Name == "Charge").Id, PaymentTypeWrapper.GetId(PaymentTypeKind.Charge));
                Assert.Equal(0, PaymentTypeWrapper.GetId(PaymentTypeKind.Unknown));
            }
        }

        [Fact]
        public void DocumentNumbersCountPerTypeAndAreStored()
        {
            string cs = TestDatabase.Create();
            Database.CheckDatabase(cs);
            int siteId;
            using (var dc = new DataContext(cs)) { siteId = dc.Sites.Max(p => p.Id); }

            var controls = new CompanyControls(cs, siteId);
            // Numbers are the prefix plus a counter padded to ZeroPadLength 4, so the second
            // invoice is INV0002.
            Assert.Equal("INV0001", controls.NextDocumentNumber(OrderDocumentType.Invoice));
            Assert.Equal("INV0002", controls.NextDocumentNumber(OrderDocumentType.Invoice));
            // Each document type keeps its own counter, so the first estimate starts at 0001 even
            // after two invoices.
            Assert.Equal("EST0001", controls.NextDocumentNumber(OrderDocumentType.Estimate));

            using (var dc = new DataContext(cs))
            {
                CompanyControl control = dc.Sites.Single(p => p.Id == siteId).Company.CompanyControl;
                Assert.Equal(2, control.CurrentInvoiceNumber);
                // The invoice counter is stored as 2; an estimate leaves the order counter at 0.
                Assert.Equal(0, control.CurrentOrderNumber);
            }
        }

        [Fact]
        public void PasswordsAreHashedAuthenticatedAndNotReused()
        {
            string cs = TestDatabase.Create();
            Database.CheckDatabase(cs);
            using (var dc = new DataContext(cs))
            {
                User admin = dc.Users.Single();
                // Passwords match case-sensitively.
                Assert.False(admin.Authenticate("Admin"));
                Assert.True(admin.Authenticate("admin"));
                // A successful Authenticate records the user as Core.AuthenticatedUserId.
                Assert.Equal(admin.Id, MelriVio.Core.AuthenticatedUserId);

                admin.MustChangePassword = true;
                // ChangePassword refuses the current password, accepts a new one and clears
                // MustChangePassword.
                Assert.False(admin.ChangePassword("admin"));
                Assert.True(admin.ChangePassword("Secret123"));
                Assert.False(admin.MustChangePassword);
                dc.SubmitChanges();
            }
            using (var dc = new DataContext(cs))
            {
                User admin = dc.Users.Single();
                // A new context shows the new password is not stored as plain text and the old one
                // no longer works.
                Assert.NotEqual("Secret123", admin.Password);
                Assert.False(admin.Authenticate("admin"));
                Assert.True(admin.Authenticate("Secret123"));
            }
            // Clears the thread principal so later tests on this thread start without one.
            Thread.CurrentPrincipal = null;
        }

        [Fact]
        public void EditionWordingFollowsEditionAndCulture()
        {
            string cs = TestDatabase.Create();
            using (var dc = new DataContext(cs))
            {
                // The Standard row covers plate wording only; Fleet has its own plate and service
                // item rows.
                dc.EditionProperties.InsertOnSubmit(new EditionProperty { Edition = "Standard", Property = "PlateText", Culture = "en", Value = "Registration" });
                dc.EditionProperties.InsertOnSubmit(new EditionProperty { Edition = "Fleet", Property = "PlateText", Culture = "en-CA", Value = "Unit Plate" });
                dc.EditionProperties.InsertOnSubmit(new EditionProperty { Edition = "Fleet", Property = "Service Item", Culture = "en", Value = "Unit" });
                dc.SubmitChanges();
            }
            EditionWrapper.ConnectionString = cs;

            EditionWrapper.Edition = "Standard";
            Assert.Equal("Registration", EditionWrapper.GetValue(ValueKind.PlateNumber));
            // Standard has no service item row, so the label falls back to "Vehicle:"; GetLabel
            // adds a colon to the value.
            Assert.Equal("Vehicle:", EditionWrapper.GetLabel(ValueKind.ServiceItem));
            EditionWrapper.Edition = "Fleet";
            Assert.Equal("Unit Plate:", EditionWrapper.GetLabel(ValueKind.PlateNumber));
            Assert.Equal("Unit", EditionWrapper.GetValue(ValueKind.ServiceItem));
            EditionWrapper.Edition = "Other";
            // An edition with no rows falls back to "Plate".
            Assert.Equal("Plate", EditionWrapper.GetValue(ValueKind.PlateNumber));
        }

        private class Session : BaseData
        {
            public Session(string connectionString) : base(connectionString) { }
            /// <summary>
            /// Exposes the base class's DataContext so the test can change entities through the
            /// same context it later discards.
            /// </summary>
            public DataContext Context { get { return DataContext; } }
        }

        [Fact]
        public void DiscardingReturnsTheSessionToTheDatabaseState()
        {
            string cs = TestDatabase.Create();
            Database.CheckDatabase(cs);
            var session = new Session(cs);
            // The first site by Id is Training.
            Site site = session.Context.Sites.OrderBy(p => p.Id).First();
            site.Name = "Changed";
            session.Context.Suppliers.InsertOnSubmit(new Supplier { Name = "New", SiteId = site.Id });
            Assert.True(session.DataContextHasUpdates);

            session.DiscardUpdates();
            // Reverts the rename and drops the pending supplier insert, so nothing is left to
            // write.
            session.DiscardInsertsAndDeletes();

            Assert.Equal("Training", site.Name);
            Assert.False(session.DataContextHasUpdates);
            session.Context.SubmitChanges();
            // Provisioning gave each of the two sites one supplier, so a count of 2 shows the
            // discarded insert was not written.
            using (var dc = new DataContext(cs)) { Assert.Equal(2, dc.Suppliers.Count()); }
        }
    }
}
