/*
 * Picks customer or technician output; Customer, at 0, is the default value.
 */
namespace MelriVio
{
    public enum PrintPreviewTarget
    {
        Customer = 0,
        Technician = 1,
    }
}
