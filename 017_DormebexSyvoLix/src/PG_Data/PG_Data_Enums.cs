/*
 * Declares enums whose values are set explicitly, so reordering their members keeps the numbers.
 */
namespace Dormebex.SyvoLix.PG_Data
{
    public enum TypOfCatalogueAL
    {
        CATALOG_FERTIGTEIL = 1,
        CATALOG_RUNDSTAHL = 2
    }

    public enum RefPointType
    {
        RefPointType_ByCoordinates = 0,
        RefPointType_LeftBottom = 1,
        RefPointType_LeftMiddle = 2,
        RefPointType_LeftTop = 3,
        RefPointType_MiddleBottom = 4,
        RefPointType_MiddleMiddle = 5,
        RefPointType_MiddleTop = 6,
        RefPointType_RightBottom = 7,
        RefPointType_RightMiddle = 8,
        /// <summary>
        /// TOP_LINKS below reuses value 3, so ToString on 3 may return either name.
        /// </summary>
        RefPointType_RightTop = 9
,
        // Name used by 034 for the left top point.
        TOP_LINKS = RefPointType_LeftTop
    }

}
