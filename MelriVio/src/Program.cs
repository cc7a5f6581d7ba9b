/*
 * Starts the desktop application and runs its startup sequence. Main logs environment details and
 * installs exception handlers. It checks that the database's schema row matches the expected
 * version, letting the user retry or choose a new connection on SQL errors. It then checks the
 * licence, logs the user in, selects a site, runs first-time setup for an unprovisioned site, and
 * runs the main form. A lazily created data context and a cached current site are shared static
 * state. ResetDataContext clears both, and the change-set helpers work on that shared context.
 */
using System;
using System.Collections.Generic;
using System.Data.Linq;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Data.ConnectionUI;
using MelriVio.ErrorReportingReference;
using MelriVio.Properties;
using log4net;

namespace MelriVio {
	internal static class Program {
		private static readonly ILog log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
		/// <summary>
		/// Assigned just before Application.Run, so RunningForm is null until the main form exists.
		/// </summary>
		private static Form runningForm;
		/// <summary>
		/// Created on demand by the DataContext property and set to null after a connection change
		/// or by ResetDataContext.
		/// </summary>
		private static MelriVio.Data.DataContext dataContext;
		/// <summary>
		/// Loaded from the shared context and kept until ResetDataContext clears it.
		/// </summary>
		private static MelriVio.Data.Site currentSite;

		/// <summary>
		/// The database row for SchemaFeature must equal this exactly: an older or a newer database
		/// version both end startup.
		/// </summary>
		public static int SchemaVersion {
			get { return 75; }
		}

		public static string SchemaFeature {
			get { return "MelriVio"; }
		}

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		private static void Main() {

			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);

			log.DebugFormat("Starting {0} Version: {1}", Application.ProductName, Application.ProductVersion);
			log.DebugFormat("CurrentDirectory: {0}", Environment.CurrentDirectory);
			log.DebugFormat("HasShutdownStarted: {0}", Environment.HasShutdownStarted);
			log.DebugFormat("Is64BitOperatingSystem: {0}", Environment.Is64BitOperatingSystem);
			log.DebugFormat("Is64BitProcess: {0}", Environment.Is64BitProcess);
			log.DebugFormat("MachineName: {0}", Environment.MachineName);
			log.DebugFormat("OSVersion: {0}", Environment.OSVersion);
			log.DebugFormat("ProcessorCount: {0}", Environment.ProcessorCount);
			log.DebugFormat("SystemDirectory: {0}", Environment.SystemDirectory);
			log.DebugFormat("SystemPageSize: {0}", Environment.SystemPageSize);
			log.DebugFormat("SystemUptime: {0}", new TimeSpan(Environment.TickCount));
			log.DebugFormat(".NET Version: {0}", Environment.Version);
			log.DebugFormat("WorkingSet: {0}", Environment.WorkingSet);
			log.DebugFormat("CommonAppDataPath: {0}", Application.CommonAppDataPath);
			log.DebugFormat("CurrentCulture: {0}", Application.CurrentCulture.EnglishName);
			log.DebugFormat("ExecutablePath: {0}", Application.ExecutablePath);
			log.DebugFormat("LocalUserAppDataPath: {0}", Application.LocalUserAppDataPath);
			log.DebugFormat("ProductName: {0}", Application.ProductName);
			log.DebugFormat("ProductVersion: {0}", Application.ProductVersion);
			log.DebugFormat("RenderWithVisualStyles: {0}", Application.RenderWithVisualStyles);
			log.DebugFormat("StartupPath: {0}", Application.StartupPath);
			log.DebugFormat("UserAppDataPath: {0}", Application.UserAppDataPath);
			log.DebugFormat("VisualStyleState: {0}", Application.VisualStyleState);

			log.DebugFormat("Setting Thread UI Culture from {0} to {1}", Thread.CurrentThread.CurrentUICulture.Name, Thread.CurrentThread.CurrentCulture.Name);
			// Makes resource lookup use the same culture as formatting, e.g. a fr-FR
			// CurrentCulture with an en-US UI culture becomes fr-FR for both.
			Thread.CurrentThread.CurrentUICulture = new CultureInfo(Thread.CurrentThread.CurrentCulture.Name);

			// Installed before any database or form work so that later failures are logged and
			// shown.
			AppDomain.CurrentDomain.UnhandledException += CurrentDomain_UnhandledException;
			Application.ThreadException += Application_ThreadException;

			// Settings are copied forward from the previous version, and the flag is cleared and
			// saved so this only runs while the flag is still set.
			if(Settings.Default.UpgradeSettings) {
				log.Debug("Upgrade Settings");
				Settings.Default.Upgrade();
				Settings.Default.UpgradeSettings = false;
				Settings.Default.Save();
			}
			bool configOk = false;
			// The loop repeats only after a SqlException; a missing schema row or a version
			// mismatch returns from Main at once.
			while(!configOk) {
				try {
					Core.ConnectionString = Settings.Default.ConnectionString;
					log.Debug("Trying connection");
					// The first query through the context, so an unreachable server raises
					// SqlException here.
					var schemaVersion = DataContext.SchemaVersions.FirstOrDefault(p => p.Feature == SchemaFeature);
					if(schemaVersion == null) {
						var s = Properties.Resources.DatabaseSchemaInvalid;
						MessageBox.Show(s, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
						log.Debug(s);
						return;
					}

					if(schemaVersion.Version < SchemaVersion) {
						var s = string.Format(Properties.Resources.DatabaseSchemaOutOfDate, Application.ProductName, SchemaVersion, schemaVersion.Version);
						MessageBox.Show(s, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
						log.Debug(s);
						return;
					}

					if(schemaVersion.Version > SchemaVersion) {
						var s = string.Format(Properties.Resources.DatabaseSchemaTooNew, Application.ProductName, SchemaVersion, schemaVersion.Version);
						MessageBox.Show(s, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
						log.Debug(s);
						return;
					}
					configOk = true;
				} catch(SqlException ex) {
					log.Error(ex.Message, ex);
					// Retry loops back with the same connection string. Cancel offers a new
					// connection, and declining or cancelling that dialog ends the program.
					if(MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Error) == DialogResult.Cancel) {
						if(
							MessageBox.Show(Resources.ChangeDatabaseConnection, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) ==
							DialogResult.No)
							return;
						var dialog = new DataConnectionDialog();
						var configuration = new DataConnectionConfiguration(null);
						configuration.LoadConfiguration(dialog);
						if(DataConnectionDialog.Show(dialog) != DialogResult.OK)
							return;
						// Settings are saved before the context is cleared, because the
						// DataContext getter rebuilds it from Settings.Default.ConnectionString.
						Settings.Default.ConnectionString = dialog.ConnectionString;
						Settings.Default.Save();
						configuration.SaveConfiguration(dialog);
						dataContext = null;
						Core.ConnectionString = Settings.Default.ConnectionString;
					}
					log.Debug("Retrying connection");
				}
			}
			try {
				Database.CheckDatabase(Settings.Default.ConnectionString);
				// False when no schema row exists or the licence form is not completed.
				if(!CheckLicence())
					return;
				if(Core.Licence == null)
					return;
				if(Core.Licence.IsRevoked) {
					MessageBox.Show(string.Format(Resources.InvalidLicence, Application.ProductName, Core.Licence.ProduceEdition), Application.ProductName, MessageBoxButtons.OK,
						MessageBoxIcon.Warning);
					return;
				}
				// There is a 15-day grace period after ExpiryDate: a licence expired 10 days ago
				// only warns and quotes ExpiryDate plus 15, while one expired 16 days ago stops
				// startup.
				if(Core.Licence.Expires && Core.Licence.ExpiryDate < DateTime.Now) {
					var dt = Core.Licence.ExpiryDate;
					if(dt.AddDays(15) < DateTime.Now) {
						MessageBox.Show(string.Format(Resources.InvalidLicence, Application.ProductName, Core.Licence.ProduceEdition), Application.ProductName, MessageBoxButtons.OK,
							MessageBoxIcon.Warning);
						return;
					}
					MessageBox.Show(string.Format(Resources.LicenceExpired, Application.ProductName, Core.Licence.ProduceEdition, Core.Licence.ExpiryDate.AddDays(15).ToShortDateString()), Application.ProductName,
						MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}
				// Main ends here if the logon form closes without authenticating the user.
				Login();
				if(!Thread.CurrentPrincipal.Identity.IsAuthenticated)
					return;
				if(Core.AuthenticatedUser.MustChangePassword) {
					MessageBox.Show(Resources.MustChangePasswordText, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information);
					if(new ChangePasswordForm {Id = Core.AuthenticatedUserId}.ShowDialog() != DialogResult.OK)
						return;
				}

				// Ignore is the default so the zero-site and one-site paths pass the Cancel check
				// below. With no sites, CurrentSiteId keeps its saved value.
				var pickSiteResult = DialogResult.Ignore;
				if(DataContext.Sites.Count() > 1) {
					pickSiteResult = new PickSiteForm().ShowDialog();
				}else {
					var site = DataContext.Sites.FirstOrDefault();
					if(site != null)
						Settings.Default.CurrentSiteId = site.Id;
				}

				if(pickSiteResult != DialogResult.Cancel) {
					// A null Provisioned marks a site never set up: the user is offered an admin
					// password change, LastUserName is reset, and an edition is chosen.
					if(CurrentSite.Provisioned == null) {
						// we haven't been provisioned yet
						if(MessageBox.Show(Resources.ChangeDefaultAdminPassword, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) == DialogResult.Yes) {
							var frm = new ChangePasswordForm {Id = Core.AuthenticatedUserId};
							frm.ShowDialog();
						}
						Settings.Default.LastUserName = "admin";
						Settings.Default.Save();

						var editionForm = new ChangeEditionForm
						                  	{
						                  		ShowRestart = false
						                  	};
						if(editionForm.ShowDialog() == DialogResult.OK) {
							CurrentSite.Edition = editionForm.Edition;
							DataContext.SubmitChanges();
						}
					}
					// Runs on a pool thread so uploading does not delay startup;
					// TransmitErrorReports catches its own exceptions.
					ThreadPool.QueueUserWorkItem(w => TransmitErrorReports());

					// Each wrapper receives the connection string and its edition or site before
					// the main form opens.
					EditionWrapper.ConnectionString = Settings.Default.ConnectionString;
					EditionWrapper.Edition = CurrentSite.Edition;

					TransactionTypeWrapper.ConnectionString = Settings.Default.ConnectionString;
					TransactionTypeWrapper.SiteId = Settings.Default.CurrentSiteId;

					PaymentTypeWrapper.ConnectionString = Settings.Default.ConnectionString;
					PaymentTypeWrapper.SiteId = Settings.Default.CurrentSiteId;

					if(CurrentSite.Provisioned == null) {
						var result = MessageBox.Show(Resources.InitialSetupText, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);
						// No leaves Provisioned null, so these prompts return on the next start.
						// Cancel marks the site provisioned without setup. Yes shows the four
						// setup forms and then marks it.
						switch(result) {
							case DialogResult.Cancel:
								CurrentSite.Provisioned = DateTime.Now;
								break;
							case DialogResult.Yes:
								new TaxProfileListForm().ShowDialog();
								new SalesCategoryListForm().ShowDialog();
								new CreditCardListForm().ShowDialog();
								new OptionsForm().ShowDialog();
								CurrentSite.Provisioned = DateTime.Now;
								break;
						}
						DataContext.SubmitChanges();
					}

					runningForm = new MainForm();
					Application.Run(runningForm);
				}
			} catch(Exception ex) {
				// A startup failure is logged and shown like a UI-thread exception, and then Main
				// returns.
				Application_ThreadException(null, new ThreadExceptionEventArgs(ex));
			}
		}

		public static Form RunningForm {
			get { return runningForm; }
		}

		/// <summary>
		/// The finally block means Application.Exit runs even if logging or showing the error
		/// throws.
		/// </summary>
		private static void CurrentDomain_UnhandledException(object sender, UnhandledExceptionEventArgs e) {
			try {
				var ex = (Exception) e.ExceptionObject;
				log.Error(ex.Message, ex);
				SimpleErrorForm.ShowError(ex);
			} finally {
				Application.Exit();
			}
		}

		public static void Application_ThreadException(object sender, ThreadExceptionEventArgs e) {
			var ex = e.Exception;
			log.Error(ex.Message, ex);
			SimpleErrorForm.ShowError(ex);
		}

		/// <summary>
		/// Lazily creates the shared context from the current connection-string setting.
		/// </summary>
		private static MelriVio.Data.DataContext DataContext {
			get {
				if(dataContext == null) {
					dataContext = new MelriVio.Data.DataContext(Settings.Default.ConnectionString);
				}
				return dataContext;
			}
		}

		/// <summary>
		/// Each table that holds an updated entity is passed once to Refresh with
		/// OverwriteCurrentValues. The tables list stops repeats when several updates share a
		/// table. Pending inserts and deletes are left alone.
		/// </summary>
		public static void DiscardUpdates() {
			var cs = DataContext.GetChangeSet();
			var tables = new List<ITable>();
			foreach(var u in cs.Updates) {
				var table = DataContext.GetTable(u.GetType());
				if(!tables.Contains(table)) {
					tables.Add(table);
					DataContext.Refresh(RefreshMode.OverwriteCurrentValues, table);
				}
			}
		}

		/// <summary>
		/// Cancels pending changes by reversing them: each pending insert is marked for delete and
		/// each pending delete for insert. Updates are untouched, so call DiscardUpdates for those.
		/// </summary>
		public static void DiscardInsertsAndDeletes() {
			var cs = DataContext.GetChangeSet();
			foreach(var i in cs.Inserts) {
				DataContext.GetTable(i.GetType()).DeleteOnSubmit(i);
			}
			foreach(var i in cs.Deletes) {
				DataContext.GetTable(i.GetType()).InsertOnSubmit(i);
			}
		}

		public static bool DataContextHasUpdates {
			get {
				var cs = DataContext.GetChangeSet();
				// True if the shared context's change set holds any pending update, insert or
				// delete.
				return cs.Updates.Count > 0 || cs.Inserts.Count > 0 || cs.Deletes.Count > 0;
			}
		}

		public static MelriVio.Data.Site CurrentSite {
			get {
				// A CurrentSiteId of 0 means no site has been chosen.
				if(Settings.Default.CurrentSiteId == 0)
					return null;
				// Because of this cache, changing CurrentSiteId later has no effect until
				// ResetDataContext runs.
				if(currentSite == null) {
					currentSite = DataContext.Sites.Where(p => p.Id == Settings.Default.CurrentSiteId).FirstOrDefault();
				}
				return currentSite;
			}
		}

		public static void Login() {
			// Shows the logon form only when the thread principal is not yet authenticated.
			if(Thread.CurrentPrincipal.Identity.IsAuthenticated)
				return;
			new LogonForm().ShowDialog();
		}

		public static void TransmitErrorReports() {
			log.Debug("Transmitting error reports");
			try {
				using(var svc = new ErrorReportingSoapClient()) {
					// Reads each .xml file under the "Error Reporting" folder beside the
					// executable and submits its text.
					string errorFolder = Application.StartupPath + @"\Error Reporting";
					log.DebugFormat("Error Folder: {0}", errorFolder);
					foreach(var fn in Directory.GetFiles(errorFolder, "*.xml")) {
						log.DebugFormat("Error File: {0}", fn);
						using(var sr = File.OpenText(fn)) {
							string message = sr.ReadToEnd();
							sr.Close();
							svc.SubmitReport(message);
							// The file is deleted only after SubmitReport returns, so a failed
							// upload leaves it for the next run. Any exception, including a
							// missing folder, is logged and stops the remaining files.
							File.Delete(fn);
						}
					}
					svc.Close();
					log.Debug("Closing connection to the error reporting service");
				}
			} catch(Exception ex) {
				log.Error("Transmit Error Reports exception", ex);
			}
		}

		/// <summary>
		/// The next access to DataContext or CurrentSite rebuilds each from the current settings.
		/// </summary>
		public static void ResetDataContext() {
			dataContext = null;
			currentSite = null;
		}

		public static bool CheckLicence() {
			// Takes the first schema row whatever its feature.
			var schemaVersion = DataContext.SchemaVersions.FirstOrDefault();
			if(schemaVersion == null)
				return false;
			// An empty ApiKey opens the licence form, and success needs both OK and a non-null
			// Core.Licence. Otherwise the licence is checked through Core.CheckLicence, and the
			// method returns true.
			if(string.IsNullOrEmpty(schemaVersion.ApiKey)) {
				var licenceForm = new LicenceForm();
				return licenceForm.ShowDialog() == DialogResult.OK && Core.Licence != null;
			}
			Core.CheckLicence();
			return true;
		}

		public static void ShowReceipt(int transactionHeaderId) {
			// Builds the receipt for the given transaction with the current site's id and printer
			// setting, so a current site must be selected.
			var rpt = new MelriVio.Reporting.CoreReports.Customer.Receipt {
				TransactionArHeaderId = transactionHeaderId, 
				SendToPrinter = Program.CurrentSite.Setting.SendToPrinter, 
				ConnectionString = Settings.Default.ConnectionString,
				SiteId = CurrentSite.Id
			};
		    var frm = new MelriVio.Reporting.ReportForm();
			frm.ShowReport(rpt);
		}
	}
}
