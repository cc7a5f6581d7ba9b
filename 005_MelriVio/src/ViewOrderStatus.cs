namespace MelriVio
{
    /// <summary>
    /// All is zero, the default, meaning no status filter applies.
    /// </summary>
    public enum ViewOrderStatus
    {
        All = 0,
        WorkInProgress = 1,
        Invoiced = 2,
        Voided = 3,
        WaitingPayment = 4,
        Open = 5,
        Converted = 6,
        Cancelled = 7,
        Credited = 8,
    }
}
