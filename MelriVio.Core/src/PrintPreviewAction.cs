/*
 * Chooses print or preview; Print is 0, so it is the default value.
 */
namespace MelriVio
{
    public enum PrintPreviewAction
    {
        Print = 0,
        Preview = 1,
    }
}
