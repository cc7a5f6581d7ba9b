/*
 * Holds licence fields as settable properties, with two read-only values derived from them.
 */
using System;

namespace MelriVio
{
  /// <summary>The licence details read from the signed licence text (Core.buildLicence).</summary>
  public class Licence
  {
    public string ApiKey { get; set; }
    public DateTime EffectiveDateUTC { get; set; }
    public bool Expires { get; set; }
    public DateTime ExpiryDateUTC { get; set; }
    public bool IsRevoked { get; set; }
    public bool IsTrial { get; set; }
    public string ProductEditionKey { get; set; }
    public string ProductKey { get; set; }

    /// <summary>
    /// ToLocalTime treats a value of Unspecified Kind as UTC and leaves a Local one unchanged.
    /// </summary>
    public DateTime ExpiryDate { get { return ExpiryDateUTC.ToLocalTime(); } }

    /// <summary>
    /// Appends " (Trial)" to the edition key on trial licences.
    /// </summary>
    public string ProduceEdition { get { return IsTrial ? ProductEditionKey + " (Trial)" : ProductEditionKey; } }
  }
}
