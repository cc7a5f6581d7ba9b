/*
 * Names document types plus All, which at 0 is the default value.
 */
namespace MelriVio
{
    public enum ViewDcoumentType
    {
        All = 0,
        Estimate = 1,
        Order = 2,
        Invoice = 3,
        Receipt = 4,
    }
}
