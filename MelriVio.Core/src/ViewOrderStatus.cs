/*
 * Names fifteen order statuses, All among them, with explicit values 0 to 14; All, at 0, is the
 * enum's default.
 */
namespace MelriVio
{
    public enum ViewOrderStatus
    {
        All = 0,
        WIP = 1,
        Invoiced = 2,
        Void = 3,
        WaitingPayment = 4,
        Open = 5,
        Converted = 6,
        Cancelled = 7,
        Credited = 8,
        Closed = 9,
        Estimate = 10,
        Paid = 11,
        Written = 12,
        NoSale = 13,
        WrittenAndInvoiced = 14,
    }
}
