/*
 * Seven transaction kinds with values 0 to 6; BalanceForward, at 0, is the default.
 */
namespace MelriVio
{
    public enum TransactionTypeKind
    {
        BalanceForward = 0,
        Charge = 1,
        Credit = 2,
        Payment = 3,
        ArDebit = 4,
        Interest = 5,
        PrepaymentReceipt = 6,
    }
}
