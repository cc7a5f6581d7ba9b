using System;
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
  /// <summary>Finds the current site's transaction type row for a kind (rows are named after the kinds).</summary>
  public static class TransactionTypeWrapper
  {
    public static string ConnectionString { get; set; }
    public static int SiteId { get; set; }

    public static TransactionType GetItem(TransactionTypeKind kind)
    {
      using (DataContext dataContext = new DataContext(ConnectionString))
      {
        string name = kind.ToString();
        return dataContext.GetTable<TransactionType>().FirstOrDefault(p => p.SiteId == SiteId && p.Name == name);
      }
    }

    /// <summary>Zero when the site has no row for the kind.</summary>
    public static int GetId(TransactionTypeKind kind)
    {
      TransactionType item = GetItem(kind);
      return item == null ? 0 : item.Id;
    }
  }

  /// <summary>Finds the current site's payment type row for a kind (rows are named after the kinds).</summary>
  public static class PaymentTypeWrapper
  {
    public static string ConnectionString { get; set; }
    public static int SiteId { get; set; }

    public static PaymentType GetItem(PaymentTypeKind kind)
    {
      using (DataContext dataContext = new DataContext(ConnectionString))
      {
        string name = kind.ToString();
        return dataContext.GetTable<PaymentType>().FirstOrDefault(p => p.SiteId == SiteId && p.Name == name);
      }
    }

    /// <summary>Zero when the site has no row for the kind.</summary>
    public static int GetId(PaymentTypeKind kind)
    {
      PaymentType item = GetItem(kind);
      return item == null ? 0 : item.Id;
    }
  }
}
