/*
 * Names three rounding choices; RoundUp, at 0, is the enum's default.
 */
namespace MelriVio
{
    public enum RoundingDirection
    {
        RoundUp = 0,
        RoundDown = 1,
        Round = 2,
    }
}
