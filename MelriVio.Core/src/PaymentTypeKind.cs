/*
 * Names thirteen payment kinds with explicit integers 0 to 12, so reordering members keeps each
 * number.
 */
namespace MelriVio
{
    public enum PaymentTypeKind
    {
        Debit = 0,
        Cash = 1,
        CreditCard = 2,
        Charge = 3,
        Redemption = 4,
        Cheque = 5,
        BalanceForward = 6,
        Unknown = 7,
        Credit = 8,
        Amex = 9,
        CreditCardLater = 10,
        TimExternal = 11,
        TimInternal = 12,
    }
}
