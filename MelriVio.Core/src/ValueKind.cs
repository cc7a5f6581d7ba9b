/*
 * Five kinds of value, 0 to 4; ServiceItemsTabText, at 0, is the default.
 */
namespace MelriVio
{
    public enum ValueKind
    {
        ServiceItemsTabText = 0,
        ServiceItem = 1,
        Counter = 2,
        SerialNumber = 3,
        PlateNumber = 4,
    }
}
