/*
 * Holds the application's shared database state and its licence workflow in one static class. A
 * single DataContext is created lazily from ConnectionString and backs every query. Changing the
 * connection string drops both that context and the cached user, so the next access rebuilds them.
 * The current user comes from the thread principal's MelriVioIdentity. Licence calls go through
 * the LicenceService gateway. An API key stored on the first SchemaVersion row fetches a signed
 * XML licence, whose Detail element is verified against an embedded RSA public key and then parsed
 * into the Licence property.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.ServiceModel;
using System.Xml;
using MelriVio.Data;
using System.Reflection;
using System.IO;
using System.Windows.Forms;
using System.Data.Linq;
using log4net;
using System.Security.Cryptography;
using System.Text;
using MelriVio.Properties;

namespace MelriVio
{
  public static class Core
  {
    #region Properties
    private static string connectionString;
    public static string ConnectionString
    {
      get { return connectionString; }
      set
      {
        // Only a real change resets the caches. Assigning the same string keeps the existing
        // context and any changes it has pending.
        if (connectionString != value)
        {
          connectionString = value;
          // Clearing both fields makes DataContext and AuthenticatedUser rebuild against the new
          // connection on their next access.
          dataContext = null;
          authenticatedUser = null;
        }
      }
    }

    /// <summary>
    /// Write-only setter. It stores the address only when an authenticated user exists and has no
    /// address yet, and it submits at once, so an address that is already set is never overwritten.
    /// </summary>
    public static string SignupEmailAddress
    {
      set
      {
        if (AuthenticatedUser == null) { return; }
        if (!String.IsNullOrWhiteSpace(AuthenticatedUser.EmailAddress)) { return; }
        if (AuthenticatedUser.EmailAddress != value) {
          AuthenticatedUser.EmailAddress = value;
          DataContext.SubmitChanges();
        }
      }
    }

    private static Data.DataContext DataContext
    {
      get
      {
        // Created on first use. Every later call shares this one instance and its change tracking
        // until ConnectionString changes.
        if (dataContext == null)
        {
          dataContext = new Data.DataContext(ConnectionString);
        }
        return dataContext;
      }
    }

    private static Data.DataContext dataContext;
    #endregion

    #region DataContext Updates
    /// <summary>
    /// Reverts modified entities by refreshing, with database values, each table that holds at
    /// least one updated entity. Pending inserts and deletes are left as they are.
    /// </summary>
    public static void DiscardUpdates()
    {
      ChangeSet changeSet = DataContext.GetChangeSet();
      List<ITable> tables = new List<ITable>();
      foreach (Object update in changeSet.Updates)
      {
        ITable table = DataContext.GetTable(update.GetType());
        // Several updated rows often share a table, so the list makes sure each table is refreshed
        // only once.
        if (!tables.Contains(table))
        {
          tables.Add(table);
          DataContext.Refresh(RefreshMode.OverwriteCurrentValues, table);
        }
      }
    }

    /// <summary>
    /// Cancels pending inserts and deletes by queuing the opposite operation on each entity's
    /// table. Each insert is marked for delete, and each delete is marked for insert.
    /// </summary>
    public static void DiscardInsertsAndDeletes()
    {
      ChangeSet changeSet = DataContext.GetChangeSet();
      foreach (Object insert in changeSet.Inserts)
      {
        DataContext.GetTable(insert.GetType()).DeleteOnSubmit(insert);
      }

      foreach (Object delete in changeSet.Deletes)
      {
        DataContext.GetTable(delete.GetType()).InsertOnSubmit(delete);
      }
    }

    public static bool DataContextHasUpdates
    {
      get
      {
        ChangeSet changeSet = DataContext.GetChangeSet();
        // True when any one of the three change lists is non-empty, for example a single pending
        // insert with no updates.
        return (changeSet.Updates.Count > 0 || changeSet.Inserts.Count > 0 || changeSet.Deletes.Count > 0);
      }
    }
    #endregion

    #region Licences

    #region Properties
    /// <summary>
    /// Filled by CheckLicence from the stored licence XML. It is null when the stored key is blank
    /// or has no Detail element.
    /// </summary>
    public static Licence Licence { get; set; }

    public static string ProductKey
    {
      get { return "00000000-0000-0000-0000-000000000000"; }
    }

    public static int KeySize
    {
      get { return 1024; }
    }

    public static string HashAlgorithm
    {
      get { return "SHA512"; } // Has to be one of the built-in Windows hashing algorithms
    }

    /// <summary>
    /// Each access builds a new provider of KeySize bits. checkLicence loads the embedded public
    /// key into it before verifying.
    /// </summary>
    public static RSACryptoServiceProvider CryptoProvider
    {
      get
      {
        return new RSACryptoServiceProvider(KeySize, new CspParameters());
      }
    }

    private static readonly ILog log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);
    #endregion

    #region User/Schema related
    public static int AuthenticatedUserId
    {
      get
      {
        // Returns 0 for an anonymous principal or one that is not a MelriVioIdentity; no user
        // is expected to have Id 0, so AuthenticatedUser is then null.
        if (!Thread.CurrentPrincipal.Identity.IsAuthenticated) { return 0; }
        MelriVioIdentity identity = Thread.CurrentPrincipal.Identity as MelriVioIdentity;
        if (identity == null) { return 0; }
        return identity.UserId;
      }
    }

    /// <summary>
    /// The first access finds the user whose Id matches AuthenticatedUserId and caches it. Every
    /// later read refreshes that entity, which costs a database round trip. If no user matches, the
    /// cache stays null and the query runs again on the next access.
    /// </summary>
    public static User AuthenticatedUser
    {
      get
      {
        if (authenticatedUser == null)
        {
          authenticatedUser = DataContext.Users.Where(p => p.Id == AuthenticatedUserId).FirstOrDefault();
        }
        else
        {
          // Refresh the cached entity so changes made by other clients are pulled in
          DataContext.Refresh(RefreshMode.OverwriteCurrentValues, authenticatedUser);
        }

        return authenticatedUser;
      }
    }

    private static User authenticatedUser;
    #endregion

    #region Helpers
    public static string TempPath
    {
      get
      {
        // Path.GetTempPath ends in a separator, so this gives a per-product folder under the temp
        // directory, ending in a backslash. The folder is created on demand.
        string tempPath = Path.GetTempPath() + Application.ProductName + @"\";
        if (!Directory.Exists(tempPath))
        {
          Directory.CreateDirectory(tempPath);
        }

        return tempPath;
      }
    }
    #endregion

    #region Licence Service
    /// <summary>
    /// Does nothing when there is no schema row or no stored API key. When the gateway rejects the
    /// key, the key is cleared and saved. Otherwise the licence XML is fetched, verified, cleared
    /// if its signature fails, saved, and parsed into Licence. A FaultException is only logged and
    /// leaves Licence as it was. Any other exception falls back to re-checking the key already
    /// stored.
    /// </summary>
    public static void CheckLicence()
    {
      SchemaVersion schema = DataContext.SchemaVersions.FirstOrDefault();
      if (schema == null) { return; }
      if (string.IsNullOrEmpty(schema.ApiKey)) { return; }
      try
      {

        LicenceService.GatewayClient client = new LicenceService.GatewayClient();
        if (!client.ValidateApiKey(schema.ApiKey))
        {
          schema.ApiKey = null;
          DataContext.SubmitChanges();
          return;
        }

        // Building from the stored key first supplies the ProductEditionKey that is sent with the
        // request below.
        if (Licence == null)
        {
          Licence = buildLicence(schema);
        }

        schema.LicenceKey = client.GetLicence(schema.ApiKey, ProductKey, Licence == null ? null : Licence.ProductEditionKey);
        // A document that fails verification is dropped before SubmitChanges, so only verified
        // licence XML is kept in the database.
        if (!checkLicence(schema.LicenceKey)) { schema.LicenceKey = null; }
        DataContext.SubmitChanges();

        // Rebuilt so that Licence matches the key just saved, or becomes null when that key was
        // cleared.
        Licence = buildLicence(schema);
      }
      catch (FaultException ex)
      {
        log.Error(ex.Message, ex);
      }
      catch (Exception ex)
      {        
        // Occurrs when we are offline/timeout
        log.Error(ex.Message, ex);
        if (Licence == null)
        {
          Licence = buildLicence(schema);
        }

        // Offline, the stored document is verified again and parsed. A validly signed licence
        // therefore keeps working without the service.
        if (!checkLicence(schema.LicenceKey)) { schema.LicenceKey = null; }
        DataContext.SubmitChanges();
        Licence = buildLicence(schema);
      }
    }

    /// <summary>
    /// Parses the Detail element into a Licence without checking the signature, so callers rely on
    /// checkLicence for that. Returns null for a blank key or a missing Detail element.
    /// </summary>
    private static Licence buildLicence(SchemaVersion schema)
    {
      if (String.IsNullOrWhiteSpace(schema.LicenceKey)) { return null; }
      XmlDocument licenceDocument = new XmlDocument();
      // With no resolver, DTDs and external entities referenced by the document are not fetched
      // while loading.
      licenceDocument.XmlResolver = null;
      licenceDocument.LoadXml(schema.LicenceKey);

      XmlElement detailElement = licenceDocument.SelectSingleNode("/Licence/Detail") as XmlElement;
      if (detailElement == null) { return null; }

      Licence licence = new Licence();

      XmlElement apiKeyElement = detailElement.SelectSingleNode("ApiKey") as XmlElement;
      XmlElement effectiveDateElement = detailElement.SelectSingleNode("EffectiveDate") as XmlElement;
      XmlElement expiresElement = detailElement.SelectSingleNode("Expires") as XmlElement;
      XmlElement expiryDateElement = detailElement.SelectSingleNode("ExpiryDate") as XmlElement;
      XmlElement isTrialElement = detailElement.SelectSingleNode("IsTrial") as XmlElement;
      XmlElement isRevokedElement = detailElement.SelectSingleNode("IsRevoked") as XmlElement;
      XmlElement productKeyElement = detailElement.SelectSingleNode("ProductKey") as XmlElement;
      XmlElement productEditionKeyElement = detailElement.SelectSingleNode("ProductEditionKey") as XmlElement;

      licence.ApiKey = apiKeyElement.InnerText;
      // Dates are read as XML dateTime values and converted to UTC.
      licence.EffectiveDateUTC = XmlConvert.ToDateTime(effectiveDateElement.InnerText, XmlDateTimeSerializationMode.Utc);
      // A flag is true only for the text "true" in any letter case. "TRUE" gives true, while "1"
      // or "yes" gives false.
      licence.Expires = expiresElement.InnerText.ToLowerInvariant().Equals("true");
      licence.ExpiryDateUTC = XmlConvert.ToDateTime(expiryDateElement.InnerText, XmlDateTimeSerializationMode.Utc);
      licence.IsRevoked = isRevokedElement.InnerText.ToLowerInvariant().Equals("true");
      licence.IsTrial = isTrialElement.InnerText.ToLowerInvariant().Equals("true");
      licence.ProductEditionKey = productEditionKeyElement.InnerText;
      licence.ProductKey = productKeyElement.InnerText;

      return licence;
    }

    /// <summary>
    /// Confirms the address with the emailed code, logs in with the hashed password to get an API
    /// key, stores the key on the schema row, and then runs CheckLicence. Returns false when the
    /// code is rejected or there is no schema row. Gateway exceptions are not caught here.
    /// </summary>
    public static bool ValidateEmailAddress(string emailAddress, string validationCode, string password)
    {
      LicenceService.GatewayClient client = new LicenceService.GatewayClient();
      if (!client.ValidateEmailAddress(emailAddress, validationCode))
      {
        return false;
      }

      string apiKey = client.Login(emailAddress, User.Hash(password));
      SchemaVersion schema = DataContext.SchemaVersions.FirstOrDefault();
      if (schema == null)
      {
        return false;
      }

      schema.ApiKey = apiKey;

      DataContext.SubmitChanges();

      CheckLicence();

      return true;
    }

    /// <summary>
    /// Blank arguments throw. This method registers the account but stores no API key itself, so
    /// CheckLicence fetches nothing unless a key was saved earlier.
    /// </summary>
    public static void CreateLicenceCustomer(string emailAddress, string password)
    {
      if (String.IsNullOrWhiteSpace(emailAddress)) { throw new ArgumentNullException("emailAddress"); }
      if (String.IsNullOrWhiteSpace(password)) { throw new ArgumentNullException("password"); }

      LicenceService.GatewayClient client = new LicenceService.GatewayClient();
      client.Create(emailAddress, User.Hash(password));
      CheckLicence();
    }

    /// <summary>
    /// Logs in to an existing account and saves the returned API key before CheckLicence validates
    /// it and fetches the licence. If there is no schema row, nothing is sent.
    /// </summary>
    public static void GetLicenceCustomer(string emailAddress, string password)
    {
      if (String.IsNullOrWhiteSpace(emailAddress)) { throw new ArgumentNullException("emailAddress"); }
      if (String.IsNullOrWhiteSpace(password)) { throw new ArgumentNullException("password"); }

      SchemaVersion schema = DataContext.SchemaVersions.FirstOrDefault();
      if (schema == null) { return; }

      LicenceService.GatewayClient client = new LicenceService.GatewayClient();
      schema.ApiKey = client.Login(emailAddress, User.Hash(password));
      DataContext.SubmitChanges();

      CheckLicence();
    }

    /// <summary>
    /// Detail's OuterXml is the signed data and Signature's inner text is the Base64 signature.
    /// Blank input, or a missing element, returns false. Malformed XML makes LoadXml throw.
    /// </summary>
    private static bool checkLicence(string xmlDocument)
    {
      if (String.IsNullOrWhiteSpace(xmlDocument)) { return false; }
      XmlDocument licenceFile = new XmlDocument();
      licenceFile.XmlResolver = null;
      licenceFile.LoadXml(xmlDocument);

      XmlElement detailElement = licenceFile.SelectSingleNode("/Licence/Detail") as XmlElement;
      XmlElement signatureElement = licenceFile.SelectSingleNode("/Licence/Signature") as XmlElement;

      if (detailElement == null || signatureElement == null)
      {
        return false;
      }

      return checkLicence(detailElement.OuterXml, signatureElement.InnerXml);
    }

    /// <summary>
    /// Hashes the UTF-8 bytes of the Detail markup with HashAlgorithm and checks them against the
    /// embedded public key. The bytes must match the signed ones exactly. Invalid Base64 makes
    /// FromBase64String throw.
    /// </summary>
    private static bool checkLicence(string detail, string signature)
    {
      RSACryptoServiceProvider cryptoProvider = CryptoProvider;
      cryptoProvider.FromXmlString(Resources.PublicKey);
      byte[] data = Encoding.UTF8.GetBytes(detail);
      byte[] sig = Convert.FromBase64String(signature);
      return cryptoProvider.VerifyData(data, HashAlgorithm, sig);
    }

    /// <summary>
    /// Asks the gateway for a new validation code, which ValidateEmailAddress then consumes. A
    /// blank address throws.
    /// </summary>
    public static void ResendConfirmationEmail(string emailAddress)
    {
      if (String.IsNullOrWhiteSpace(emailAddress)) { throw new ArgumentNullException("emailAddress"); }

      LicenceService.GatewayClient client = new LicenceService.GatewayClient();
      client.ResendValidationCode(emailAddress);
    }

    /// <summary>
    /// Any exception yields false, which callers cannot tell apart from "no newer version".
    /// </summary>
    public static bool NewVersionAvailable(string productVersion)
    {
      try
      {
        LicenceService.GatewayClient client = new LicenceService.GatewayClient();
        return client.NewVersionAvailable(ProductKey, productVersion);
      }
      catch (Exception)
      { 
        // Fail silently, occurs really when we have no internet connection
        return false; 
      }
    }

    #endregion
    #endregion
  }
}
