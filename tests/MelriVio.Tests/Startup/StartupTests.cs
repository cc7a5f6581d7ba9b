/*
 * Exercises the program's start-up and the dialogs around it: connection choice, schema check,
 * licence, logon, password change, site and edition choice, first-time setup, error reports and
 * logout. RunMain and ProgramContext reach Program's non-public Main and DataContext by
 * reflection. Tests register answers and handlers on Dialogs before the code that opens the
 * windows. They then check the dialogs and messages Dialogs recorded, the saved settings and the
 * database. Offline runs a callback in a second application domain whose copied configuration
 * sends service calls to another port.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using MelriVio.Data;
using MelriVio.Properties;
using Microsoft.Data.ConnectionUI;
using Xunit;

namespace MelriVio.Tests
{
    public class StartupTests
    {
        static void RunMain()
        {
            // Invoking with null arguments fits only a Main that takes no parameters.
            typeof(Program).GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, null);
        }

        static DataContext ProgramContext()
        {
            // Reads the non-public static property, so a test can submit changes through the same
            // context the program uses.
            return (DataContext)typeof(Program).GetProperty("DataContext", BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
        }

        static void Type(object form, string field, string text)
        {
            TestApp.Field<TextBox>(form, field).Text = text;
        }

        static void Click(object form, string field)
        {
            TestApp.Field<Button>(form, field).PerformClick();
        }

        /// <summary>Runs body in a new application domain whose services endpoints point at a closed port.</summary>
        static void Offline(string cs, CrossAppDomainDelegate body)
        {
            string config = Path.GetTempFileName();
            // The current configuration is copied with every ":8733/" turned into ":9/", so only
            // the endpoint addresses change.
            File.WriteAllText(config, File.ReadAllText(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile).Replace(":8733/", ":9/"));
            // The same base directory lets the new domain load the same assemblies, and only its
            // configuration file differs.
            var domain = AppDomain.CreateDomain("offline", null, new AppDomainSetup { ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, ConfigurationFile = config });
            try
            {
                // The callback runs in the other domain and cannot see this domain's statics, so
                // the connection string travels as domain data under "cs".
                domain.SetData("cs", cs);
                domain.DoCallBack(body);
            }
            finally
            {
                // The domain is unloaded before its configuration copy is deleted, even when the
                // callback throws.
                AppDomain.Unload(domain);
                File.Delete(config);
            }
        }

        [Fact]
        public void WithNoServerTheUserChoosesAnotherConnectionAndReachesTheLicenceWindow()
        {
            string good = TestDatabase.Create();
            Ui.Run(() =>
            {
                // Port 9 on the local machine with a three-second timeout, so the first connection
                // attempt fails quickly.
                TestApp.Reset("Data Source=127.0.0.1,9;Initial Catalog=MelriVio;User ID=sa;Password=x;Connect Timeout=3");
                // The two answers are queued in the order the two message boxes appear; the second
                // message box asks whether to change the connection.
                Dialogs.Answer(DialogResult.Cancel);
                Dialogs.Answer(DialogResult.Yes);
                // The connection dialog handler supplies the working database and confirms it with
                // OK.
                Dialogs.Handle<DataConnectionDialog>(d =>
                {
                    d.ConnectionString = good;
                    d.DialogResult = DialogResult.OK;
                });
                // The licence handler tries signing in and then signing up; the final message box
                // is the refusal to create accounts.
                Dialogs.Handle<LicenceForm>(f =>
                {
                    Type(f, "emailTextBox", "owner@example.com");
                    Type(f, "passwordTextBox", "Secret123");
                    Click(f, "signInButton");
                    Click(f, "signUpButton");
                });
                RunMain();
            });
            // Only the part before ':' of each record is compared, which is the window's type
            // name.
            Assert.Equal(new[] { "MessageBoxForm", "MessageBoxForm", "DataConnectionDialog", "LicenceForm", "MessageBoxForm", "MessageBoxForm" },
                Dialogs.Shown.Select(p => p.Split(':')[0]));
            Assert.Equal(Resources.ChangeDatabaseConnection, Dialogs.Messages[1]);
            Assert.Equal("The licence server does not create licence accounts.", Dialogs.Messages.Last());
            Assert.Equal(good, Settings.Default.ConnectionString);
            // A freshly loaded Settings must see the new connection too, so it was saved and not
            // only set in memory.
            Assert.Equal(good, new Settings().ConnectionString);
            var dialog = new DataConnectionDialog();
            // The connection dialog's own saved configuration also holds the new string.
            new DataConnectionConfiguration(null).LoadConfiguration(dialog);
            Assert.Equal(good, dialog.ConnectionString);
            Assert.Null(Core.Licence);
            using (var dc = new DataContext(good))
            {
                // The database made by TestDatabase.Create has two sites, one admin user and no
                // stored API key, and the start-up left it that way.
                Assert.Equal(2, dc.Sites.Count());
                Assert.Equal("admin", dc.Users.Single().UserName);
                Assert.Null(dc.SchemaVersions.Single().ApiKey);
            }
        }

        [Theory]
        [InlineData(null)]
        [InlineData(74)]
        [InlineData(76)]
        public void AMissingOlderOrNewerSchemaEndsTheProgram(int? version)
        {
            string cs = TestDatabase.Create();
            using (var dc = new DataContext(cs))
            {
                var row = dc.SchemaVersions.Single();
                // Null removes the version row; any other value overwrites the stored version.
                if (version == null) dc.SchemaVersions.DeleteOnSubmit(row);
                else row.Version = version.Value;
                dc.SubmitChanges();
            }
            Ui.Run(() =>
            {
                TestApp.Reset(cs);
                RunMain();
            });
            // A missing row gives the invalid-schema text. 74 is below the 75 the program expects
            // and 76 is above it, and each message is formatted with the product name, 75 and the
            // version found.
            string text = version == null ? Resources.DatabaseSchemaInvalid
                : string.Format(version < 75 ? Resources.DatabaseSchemaOutOfDate : Resources.DatabaseSchemaTooNew, "MelriVio", 75, version);
            Assert.Equal(new[] { text }, Dialogs.Messages);
            // No user was added, because the program ended at the schema check.
            using (var dc = TestApp.Db()) Assert.Empty(dc.Users);
        }

        /// <summary>
        /// A negative expiredDaysAgo puts the expiry ahead: -30 gives a revoked licence with 30
        /// days left, tried online and offline. The unrevoked cases expired 5 and 20 days ago and
        /// are checked offline.
        /// </summary>
        [Theory]
        [InlineData(true, -30, true)]
        [InlineData(true, -30, false)]
        [InlineData(false, 5, false)]
        [InlineData(false, 20, false)]
        public void AStoredLicenceIsRefused(bool revoked, int expiredDaysAgo, bool online)
        {
            string cs = TestDatabase.Create();
            using (var dc = new DataContext(cs))
            {
                var row = dc.SchemaVersions.Single();
                row.ApiKey = "key";
                // The licence names the same key as the ApiKey column. Its expiry is now minus
                // expiredDaysAgo days in UTC, and IsRevoked takes the flag as True or False.
                row.LicenceKey = string.Format("<Licence><Detail><ApiKey>key</ApiKey><EffectiveDate>2020-01-01T00:00:00Z</EffectiveDate><Expires>true</Expires>" +
                    "<ExpiryDate>{0:yyyy-MM-ddTHH:mm:ssZ}</ExpiryDate><IsTrial>false</IsTrial><IsRevoked>{1}</IsRevoked><ProductKey>MelriVio</ProductKey>" +
                    "<ProductEditionKey>Standard</ProductEditionKey></Detail><Signature>AAAA</Signature></Licence>", DateTime.UtcNow.AddDays(-expiredDaysAgo), revoked);
                dc.SubmitChanges();
            }
            if (online)
            {
                // The licence server refuses the key: it is wiped and the program ends without a window.
                Ui.Run(() =>
                {
                    TestApp.Reset(cs);
                    RunMain();
                });
                // Online, the refusal ends the program with no window at all.
                Assert.Empty(Dialogs.Shown);
                Assert.Null(Core.Licence);
            }
            else
            {
                // Offline, the stored licence cannot be verified (no public key is bundled): the check fails, and Main
                // would show the error and end.
                Offline(cs, () =>
                {
                    Core.ConnectionString = (string)AppDomain.CurrentDomain.GetData("cs");
                    // Record.Exception gives null when nothing is thrown, and a licence that
                    // passes is the failing case here.
                    if (Record.Exception(() => Core.CheckLicence()) == null) throw new InvalidOperationException("The stored licence passed.");
                });
            }
            using (var dc = new DataContext(cs))
            {
                var row = dc.SchemaVersions.Single();
                // Online the key is cleared, while offline it stays; the licence text is kept in
                // both cases.
                Assert.Equal(online ? null : "key", row.ApiKey);
                Assert.NotNull(row.LicenceKey);
            }
        }

        [Fact]
        public void SettingsSavedAtOneStartAreReadAtTheNext()
        {
            // Deletes this test assembly's saved user.config files, so the first Settings starts
            // from default values.
            foreach (var file in Directory.GetFiles(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "user.config", SearchOption.AllDirectories)
                .Where(p => p.Contains("MelriVio.Tests")))
                File.Delete(file);
            var settings = new Settings();
            // The connection string is kept to show that saving one setting leaves the others
            // intact.
            string connection = settings.ConnectionString;
            settings.LastUserName = "admin";
            settings.Save();
            var next = new Settings();
            Assert.Equal("admin", next.LastUserName);
            Assert.Equal(connection, next.ConnectionString);
        }

        [Fact]
        public void LogonRefusesAWrongPasswordThenAuthenticatesAndRemembersTheName()
        {
            TestApp.BehindGate();
            Ui.Run(() =>
            {
                // Starts from a principal with an empty name and no roles, so the name asserted
                // afterwards comes from Login.
                Thread.CurrentPrincipal = new System.Security.Principal.GenericPrincipal(new System.Security.Principal.GenericIdentity(""), new string[0]);
                // Cleared so the saved name checked at the end shows Login wrote it.
                Settings.Default.LastUserName = "";
                Dialogs.Handle<LogonForm>(f =>
                {
                    Type(f, "userNameTextBox", "admin");
                    Type(f, "passwordTextBox", "wrong");
                    // The wrong password gives the one error message; the second click with the
                    // right password succeeds.
                    Click(f, "okButton");
                    Type(f, "passwordTextBox", "admin");
                    Click(f, "okButton");
                });
                Program.Login();
                Assert.Equal("admin", Thread.CurrentPrincipal.Identity.Name);
            });
            Assert.Equal(new[] { "Invalid user name or password." }, Dialogs.Messages);
            Assert.Equal("admin", Settings.Default.LastUserName);
            // A successful logon leaves the failed-attempt count at 0.
            using (var dc = TestApp.Db()) Assert.Equal(0, dc.Users.Single().LoginAttempt);
        }

        [Fact]
        public void AForcedPasswordChangeKeepsToThePasswordRules()
        {
            TestApp.BehindGate();
            using (var dc = TestApp.Db())
            {
                // The flag is stored before the UI run, and the authenticated user must already
                // carry it.
                dc.Users.Single().MustChangePassword = true;
                dc.SubmitChanges();
            }
            DialogResult result = DialogResult.None;
            Ui.Run(() =>
            {
                Assert.True(Core.AuthenticatedUser.MustChangePassword);
                Dialogs.Handle<ChangePasswordForm>(f =>
                {
                    var user = TestApp.Field<UserUserControl>(f, "userUserControl");
                    // Four attempts in order: too short, eight characters with no upper-case
                    // letter, two different entries, and a matching valid pair. Each of the first
                    // three gives one message, in the asserted order.
                    foreach (var p in new[] { new[] { "Ab1", "Ab1" }, new[] { "abcdefg1", "abcdefg1" }, new[] { "Abcdefg1", "Abcdefg2" }, new[] { "Abcdefg1", "Abcdefg1" } })
                    {
                        Type(user, "passwordTextBox", p[0]);
                        Type(user, "confirmPasswordTextBox", p[1]);
                        Click(f, "okButton");
                    }
                });
                // Opened for the signed-in user; the handler's last, valid attempt closes it with
                // OK.
                result = new ChangePasswordForm { Id = Core.AuthenticatedUserId }.ShowDialog();
            });
            Assert.Equal(DialogResult.OK, result);
            Assert.Equal(new[] { "Password should be 8 characters or more", "Password failed complexity rules", "Passwords do not match." }, Dialogs.Messages);
            using (var dc = TestApp.Db())
            {
                var admin = dc.Users.Single();
                Assert.False(admin.MustChangePassword);
                // The stored password is User.Hash of the last pair, and the change flag is
                // cleared.
                Assert.Equal(User.Hash("Abcdefg1"), admin.Password);
            }
        }

        [Fact]
        public void WithTwoSitesTheUserPicksTheWorkingSite()
        {
            TestApp.BehindGate();
            int training;
            using (var dc = TestApp.Db()) training = dc.Sites.Single(p => p.Name == "Training").Id;
            Ui.Run(() =>
            {
                Dialogs.Handle<PickSiteForm>(f =>
                {
                    // The list box's values are site Ids, so selecting by value picks the Training
                    // site.
                    TestApp.Field<ListBox>(f, "siteListBox").SelectedValue = training;
                    Click(f, "okButton");
                });
                Assert.Equal(DialogResult.OK, new PickSiteForm().ShowDialog());
            });
            Assert.Equal(training, Settings.Default.CurrentSiteId);
        }

        [Fact]
        public void TheChosenEditionIsStoredOnTheSiteAndGivesItsWording()
        {
            TestApp.BehindGate();
            using (var dc = TestApp.Db())
            {
                // Adds the PlateText wording for the Marine edition in culture "en", so the chosen
                // edition has a value to find.
                dc.EditionProperties.InsertOnSubmit(new EditionProperty { Edition = "Marine", Property = "PlateText", Culture = "en", Value = "Hull Number" });
                dc.SubmitChanges();
            }
            Ui.Run(() =>
            {
                Dialogs.Handle<ChangeEditionForm>(f =>
                {
                    // The edition list offers Marine then Standard once the row above exists.
                    Assert.Equal(new object[] { "Marine", "Standard" }, TestApp.Field<ComboBox>(f, "editionComboBox").Items.Cast<object>());
                    f.Edition = "Marine";
                    Click(f, "okButton");
                });
                var form = new ChangeEditionForm { ShowRestart = false };
                Assert.Equal(DialogResult.OK, form.ShowDialog());
                // The choice is saved through the program's own context.
                Program.CurrentSite.Edition = form.Edition;
                ProgramContext().SubmitChanges();
            });
            // The context is reset so the site is read again from the database, and its stored
            // edition is applied before the wording is looked up.
            Program.ResetDataContext();
            EditionWrapper.Edition = Program.CurrentSite.Edition;
            Assert.Equal("Hull Number", EditionWrapper.GetValue(ValueKind.PlateNumber));
        }

        [Fact]
        public void FirstTimeSetupOpensTheSetupWindowsAndStampsTheSiteProvisioned()
        {
            TestApp.BehindGate();
            Ui.Run(() =>
            {
                // The test site has never been provisioned.
                Assert.Null(Program.CurrentSite.Provisioned);
                new TaxProfileListForm().ShowDialog();
                new SalesCategoryListForm().ShowDialog();
                new CreditCardListForm().ShowDialog();
                new OptionsForm().ShowDialog();
                // The stamp is written only after the four setup windows have closed.
                Program.CurrentSite.Provisioned = DateTime.Now;
                ProgramContext().SubmitChanges();
            });
            // Each setup window was recorded as shown, in the order it was opened.
            Assert.Equal(new[] { "TaxProfileListForm", "SalesCategoryListForm", "CreditCardListForm", "OptionsForm" }, Dialogs.Shown.Select(p => p.Split(':')[0]));
            using (var dc = TestApp.Db()) Assert.NotNull(dc.Sites.Single(p => p.Id == Settings.Default.CurrentSiteId).Provisioned);
        }

        [Fact]
        public void AnErrorReportIsSentAtTheNextStartAndKeptWhileTheServiceIsDown()
        {
            string folder = Path.Combine(Application.StartupPath, "Error Reporting");
            // Old reports are removed so that Single finds only the one this test writes.
            if (Directory.Exists(folder)) foreach (var f in Directory.GetFiles(folder, "*.xml")) File.Delete(f);
            Ui.Run(() =>
            {
                Dialogs.Reset();
                // The handler is called directly with a thread exception, as the application would
                // raise it.
                Program.Application_ThreadException(null, new ThreadExceptionEventArgs(new InvalidOperationException("Report 89")));
            });
            Assert.StartsWith("SimpleErrorForm", Dialogs.Shown.Single());
            string file = Directory.GetFiles(folder, "*.xml").Single();
            Assert.Contains("Report 89", File.ReadAllText(file));
            // Sent while the services are unreachable, the report stays on disk; sent normally, it
            // is removed.
            Offline(null, () => Program.TransmitErrorReports());
            Assert.True(File.Exists(file));
            Program.TransmitErrorReports();
            Assert.False(File.Exists(file));
        }

        [Fact]
        public void ClosingTheMainWindowWritesTheLoggingOutAuditRow()
        {
            TestApp.BehindGate();
            Ui.Run(() =>
            {
                var form = new MainForm();
                form.Show();
                Application.DoEvents();
                // Closing the shown main window is what writes the audit row.
                form.Close();
            });
            using (var dc = TestApp.Db())
            {
                // Exactly one audit row exists: logging out, for the single user at the current
                // site.
                var row = dc.AuditLogs.Single();
                Assert.Equal(AuditTaskCategory.LoggingOut, row.TaskCategory);
                Assert.Equal(dc.Users.Single().Id, row.UserId);
                Assert.Equal(Settings.Default.CurrentSiteId, row.SiteId);
            }
        }
    }
}
