/*
 * Names the two length units, mm and inch, and lets callers test a unit for inch with IsInch.
 */
namespace GalleVio.Enums
{
    /// <summary>長さの単位</summary>
    public enum LengthUnitType
    {
        /// <summary>mm</summary>
        Metric = 0,
        /// <summary>inch</summary>
        Inch = 1,
    }

    public static class LengthUnitTypeMixIn
    {
        public static bool IsInch(this LengthUnitType type) => type == LengthUnitType.Inch;
    }
}
