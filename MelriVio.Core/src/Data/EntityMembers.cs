/*
 * Adds hand-written members to the mapped entity classes: display names for IEntity, enum views
 * over integer columns, culture-matched captions, password hashing and sign-in for users, and
 * conversions between cost, margin, markup and price. None of these members are mapped columns.
 * They read and write the mapped properties, so setting one changes the column value that
 * SubmitChanges would save.
 */
using System;
using System.Data.Linq;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Security.Cryptography;
using System.Security.Principal;
using System.Text;
using System.Threading;

namespace MelriVio.Data
{
  public partial class Site
  {
    /// <summary>The captions for the current culture, else the first stored ones.</summary>
    public DocumentType DocumentType
    {
      get
      {
        // The parent of a specific culture is its neutral culture, so en-CA looks for en. A
        // neutral culture's parent is the invariant culture, whose Name is empty. With no match,
        // the first stored set is used. With none stored at all, the result is null and the
        // caption properties below would throw, so a site needs at least one DocumentTypes entry.
        string culture = CultureInfo.CurrentCulture.Parent.Name;
        return DocumentTypes.FirstOrDefault(p => p.Culture == culture) ?? DocumentTypes.FirstOrDefault();
      }
    }

    public string EstimateText { get { return DocumentType.EstimateText; } }
    public string OrderText { get { return DocumentType.OrderText; } }
    public string InvoiceText { get { return DocumentType.InvoiceText; } }
    public string CreditText { get { return DocumentType.CreditText; } }
    public string NewEstimateText { get { return DocumentType.NewEstimateText; } }
    public string NewOrderText { get { return DocumentType.NewOrderText; } }
    public string ConvertEstimateText { get { return DocumentType.ConvertEstimateText; } }
    public string OrdersText { get { return DocumentType.OrdersText; } }
    public string RepairOrderText { get { return DocumentType.RepairOrderText; } }
  }

  public partial class Setting
  {
    /// <summary>
    /// Both properties are aliases, so reading or writing either name goes straight to
    /// LabourSalesCategory or ShopSuppliesSalesCategory.
    /// </summary>
    public SalesCategory SalesCategory { get { return LabourSalesCategory; } set { LabourSalesCategory = value; } }
    public SalesCategory SalesCategory1 { get { return ShopSuppliesSalesCategory; } set { ShopSuppliesSalesCategory = value; } }
  }

  public partial class User
  {
    public string DisplayName { get { return UserName; } }

    /// <summary>SHA-256 of the UTF-8 text, Base64 (44 characters).</summary>
    public static string Hash(string s)
    {
      using (SHA256 sha = SHA256.Create())
      {
        // A null input hashes the same as an empty string. The 32-byte digest encodes to Base64
        // with one padding character.
        return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(s ?? string.Empty)));
      }
    }

    /// <summary>True when the password matches; the user then becomes the current principal of the thread.</summary>
    public bool Authenticate(string password)
    {
      // Password holds the stored hash, so the attempt is hashed and the two Base64 strings are
      // compared with ordinal string equality.
      if (Hash(password) != Password) { return false; }
      // The principal is created with an empty role array. The Role constants are not attached to
      // it here.
      Thread.CurrentPrincipal = new GenericPrincipal(new MelriVioIdentity(Id, UserName), new string[0]);
      return true;
    }

    /// <summary>False when the new password is the one in use; else stores it and clears MustChangePassword.</summary>
    public bool ChangePassword(string password)
    {
      // The comparison is between hashes, so an input that hashes to the stored value counts as
      // unchanged and nothing is written.
      if (Hash(password) == Password) { return false; }
      SetPassword(password);
      MustChangePassword = false;
      return true;
    }

    /// <summary>
    /// Stores only the hash. Unlike ChangePassword, it neither compares with the old value nor
    /// touches MustChangePassword.
    /// </summary>
    public void SetPassword(string password)
    {
      Password = Hash(password);
    }
  }

  public partial class Role
  {
    /// <summary>
    /// These are compile-time constants, so code that uses them embeds the text when it is built.
    /// </summary>
    public const string Administrator = "Administrator";
    public const string Manager = "Manager";
    public const string User = "User";

    public string DisplayName { get { return FriendlyName; } }
  }

  public partial class Customer
  {
    /// <summary>People are "First Last"; other customers keep their one name in LastName.</summary>
    public string FullName
    {
      get
      {
        // Any CustomerType other than Person, including numbers outside the enum, returns LastName
        // alone. For a person, blank parts are dropped: First "Ann" with Last null gives "Ann",
        // and two blanks give an empty string.
        if (CustomerType != CustomerType.Person) { return LastName; }
        return string.Join(" ", new[] { FirstName, LastName }.Where(p => !string.IsNullOrWhiteSpace(p)));
      }
    }

    public string DisplayName { get { return FullName; } }

    public CustomerType CustomerType { get { return (CustomerType)CustomerTypeId; } set { CustomerTypeId = (int)value; } }

    public byte[] PictureBytes
    {
      // Null maps to null in both directions, so a cleared picture is stored as a database null
      // rather than an empty array.
      get { return Picture == null ? null : Picture.ToArray(); }
      set { Picture = value == null ? null : new Binary(value); }
    }
  }

  public partial class ServiceItem
  {
    public string DisplayName
    {
      // ModelYear is boxed, so a null year fails the p != null test and is dropped. Any part with
      // a non-space character is kept as written. Example: 2015, "Ford" and "" give "2015 Ford".
      get { return string.Join(" ", new object[] { ModelYear, Make, Model }.Where(p => p != null && p.ToString().Trim().Length > 0)); }
    }
  }

  public partial class OrderHeader
  {
    public string DisplayName { get { return DocumentNumber; } }

    /// <summary>
    /// The cast does not check range, so a StatusId not declared in OrderStatus reads back as that
    /// bare number.
    /// </summary>
    public OrderStatus Status { get { return (OrderStatus)StatusId; } set { StatusId = (int)value; } }

    public OrderDocumentType DocumentType { get { return (OrderDocumentType)DocumentTypeId; } set { DocumentTypeId = (int)value; } }

    /// <summary>The first declared name of the status, in words ("PartialCheckout" gives "Partial Checkout").</summary>
    public string StatusDescription
    {
      get
      {
        // Reads each public static field of the enum and compares its value with StatusId.
        // Unboxing the boxed enum value directly to int works because int is its underlying type.
        // For 12, the names FullCheckout, Sold and ClosedSale all match, and the first one
        // returned is used.
        var name = typeof(OrderStatus).GetFields(BindingFlags.Public | BindingFlags.Static).FirstOrDefault(p => (int)p.GetValue(null) == StatusId);
        // The lookbehind and lookahead insert a space only between a lowercase letter and an
        // uppercase letter. EstimateSent gives "Estimate Sent", while Bookedout stays as it is.
        return name != null ? Regex.Replace(name.Name, "(?<=[a-z])(?=[A-Z])", " ") : string.Empty;
      }
    }

    public string DocumentTypeDescription
    {
      get
      {
        // Captions come from the site's culture-matched DocumentType. Receipt and undeclared
        // numbers fall through to the enum text, for example "Receipt" or "7".
        switch (DocumentType)
        {
          case OrderDocumentType.Estimate: return Site.EstimateText;
          case OrderDocumentType.Order: return Site.OrderText;
          case OrderDocumentType.Invoice: return Site.InvoiceText;
          case OrderDocumentType.Credit: return Site.CreditText;
        }
        return DocumentType.ToString();
      }
    }

    /// <summary>The status a new document of this type starts with.</summary>
    public OrderStatus DefaultNewStatus
    {
      get
      {
        // Order, Receipt and undeclared types fall through to Open.
        switch (DocumentType)
        {
          case OrderDocumentType.Estimate: return OrderStatus.EstimateSent;
          case OrderDocumentType.Invoice: return OrderStatus.PartialCheckout;
          case OrderDocumentType.Credit: return OrderStatus.RefundDue;
        }
        return OrderStatus.Open;
      }
    }

    /// <summary>
    /// Summing an EntitySet enumerates it, which loads the checkout rows if they are not loaded
    /// yet; with no rows the sum is 0. BalanceDue subtracts that sum from Total: a total of 150
    /// with 100 paid gives 50, and an overpayment gives a negative balance.
    /// </summary>
    public decimal AmountPaid { get { return OrderCheckoutDetails.Sum(p => p.Amount); } }
    public decimal BalanceDue { get { return Total - AmountPaid; } }
    public decimal ArBalance { get { return TransactionArHeaders.Sum(p => p.CurrentBalance); } }
    public bool CalculatedShopSupplies { get { return !OverrideShopSupplies; } }
  }

  public partial class TaxProfile
  {
    public string DisplayName { get { return Name; } }
    /// <summary>
    /// Rates are stored as percentages in a double. Converting to decimal and dividing by 100 gives
    /// a fraction, so a Tax1Rate of 13 gives 0.13.
    /// </summary>
    public decimal Tax1Percent { get { return (decimal)Tax1Rate / 100m; } }
    public decimal Tax2Percent { get { return (decimal)Tax2Rate / 100m; } }
    /// <summary>
    /// Whether a profile has a second tax depends only on Tax2Name having visible text; Tax2Rate
    /// plays no part.
    /// </summary>
    public bool Tax2Defined { get { return !string.IsNullOrWhiteSpace(Tax2Name); } }
  }

  public partial class SalesCategory
  {
    public string DisplayName { get { return Name; } }
  }

  public partial class StockCategory
  {
    public string DisplayName { get { return FriendlyName; } }
  }

  internal static class Pricing
  {
    /// <summary>
    /// Margin is profit over price and markup is profit over cost, both as percentages rounded to
    /// two places with Math.Round's default round-half-to-even rule. With cost 60 and price 100,
    /// margin is 40.00 and markup is 66.67. A zero price or zero cost returns 0 instead of dividing
    /// by zero.
    /// </summary>
    public static decimal Margin(decimal cost, decimal price) { return price == 0 ? 0 : Math.Round((price - cost) / price * 100m, 2); }
    public static decimal Markup(decimal cost, decimal price) { return cost == 0 ? 0 : Math.Round((price - cost) / cost * 100m, 2); }
    /// <summary>
    /// FromMargin reverses Margin: cost 60 at margin 40 gives 60 / 0.6 = 100.00. A margin of 100 or
    /// more would divide by zero or give a negative price, so the cost is returned instead.
    /// FromMarkup has no such limit: cost 60 at markup 66.67 gives 100.002, which rounds to 100.00.
    /// </summary>
    public static decimal FromMargin(decimal cost, decimal margin) { return margin >= 100 ? cost : Math.Round(cost / (1 - margin / 100m), 2); }
    public static decimal FromMarkup(decimal cost, decimal markup) { return Math.Round(cost * (1 + markup / 100m), 2); }
  }

  public partial class StockItem
  {
    public string DisplayName { get { return Name; } }
    /// <summary>
    /// Setting a margin rewrites the selling price from OurCost, so set OurCost first. Because both
    /// directions round, a value read back can differ from the one written: cost 7 at markup 10.01
    /// stores 7.70, which reads back as a markup of 10.00.
    /// </summary>
    public decimal SellingPrice1Margin { get { return Pricing.Margin(OurCost, SellingPrice1); } set { SellingPrice1 = Pricing.FromMargin(OurCost, value); } }
    public decimal SellingPrice2Margin { get { return Pricing.Margin(OurCost, SellingPrice2); } set { SellingPrice2 = Pricing.FromMargin(OurCost, value); } }
    public decimal SellingPrice3Margin { get { return Pricing.Margin(OurCost, SellingPrice3); } set { SellingPrice3 = Pricing.FromMargin(OurCost, value); } }
    public decimal SellingPrice4Margin { get { return Pricing.Margin(OurCost, SellingPrice4); } set { SellingPrice4 = Pricing.FromMargin(OurCost, value); } }
    public decimal SellingPrice1Markup { get { return Pricing.Markup(OurCost, SellingPrice1); } set { SellingPrice1 = Pricing.FromMarkup(OurCost, value); } }
    public decimal SellingPrice2Markup { get { return Pricing.Markup(OurCost, SellingPrice2); } set { SellingPrice2 = Pricing.FromMarkup(OurCost, value); } }
    public decimal SellingPrice3Markup { get { return Pricing.Markup(OurCost, SellingPrice3); } set { SellingPrice3 = Pricing.FromMarkup(OurCost, value); } }
    public decimal SellingPrice4Markup { get { return Pricing.Markup(OurCost, SellingPrice4); } set { SellingPrice4 = Pricing.FromMarkup(OurCost, value); } }
  }

  public partial class OtherItem
  {
    public string DisplayName { get { return Name; } }
    public decimal SellingPrice1Margin { get { return Pricing.Margin(OurCost, SellingPrice1); } set { SellingPrice1 = Pricing.FromMargin(OurCost, value); } }
    public decimal SellingPrice1Markup { get { return Pricing.Markup(OurCost, SellingPrice1); } set { SellingPrice1 = Pricing.FromMarkup(OurCost, value); } }
  }

  public partial class Supplier
  {
    public string DisplayName { get { return Name; } }
    public string Phone1Display { get { return Phone1; } }
    public string Phone2Display { get { return Phone2; } }
  }

  public partial class Technician
  {
    public static readonly Color[] StandardColors =
    {
      Color.LightBlue, Color.LightGreen, Color.LightPink, Color.LightSalmon, Color.LightYellow,
      Color.LightCyan, Color.Lavender, Color.PeachPuff, Color.PaleGreen, Color.PaleTurquoise,
      Color.Plum, Color.Khaki, Color.LightSteelBlue, Color.MistyRose, Color.Wheat, Color.Thistle,
    };

    public string DisplayName { get { return Name; } }

    /// <summary>
    /// Stored as a 32-bit ARGB integer. A Color rebuilt from that number is no longer treated as
    /// the named known color, so compare it with StandardColors through ToArgb rather than ==.
    /// </summary>
    public Color Color { get { return Color.FromArgb(ColorArgb); } set { ColorArgb = value.ToArgb(); } }

    public byte[] PictureBytes
    {
      get { return Picture == null ? null : Picture.ToArray(); }
      set { Picture = value == null ? null : new Binary(value); }
    }
  }

  public partial class LabourItem
  {
    /// <summary>
    /// Gives Code alone when Description is blank, otherwise Code and Description joined with " -
    /// ", for example "OIL - Oil change".
    /// </summary>
    public string DisplayName { get { return string.IsNullOrWhiteSpace(Description) ? Code : Code + " - " + Description; } }
  }

  public partial class CreditCard
  {
    public string DisplayName { get { return Name; } }
  }

  public partial class PaidOut
  {
    public string DisplayName { get { return Payee; } }
  }

  public partial class TransactionType
  {
    public string DisplayName { get { return FriendlyName; } }
  }

  public partial class Appointment
  {
    public string DisplayName { get { return Subject; } }

    public static string GetStatusDescription(AppointmentBusyStatus status)
    {
      // Only OutOfOffice gets spaced text. The other states use their enum names, each a single
      // word.
      return status == AppointmentBusyStatus.OutOfOffice ? "Out of Office" : status.ToString();
    }
  }
}
