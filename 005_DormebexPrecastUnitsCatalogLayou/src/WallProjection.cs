/*
 * Converts a sight rotation into the string identifier of an SVG view, and back again, using a
 * fixed table that the inherited SightLine selects. SVG lookups point at a Wall subfolder. For
 * each sight line the two methods are exact inverses, so passing the result of toIdentifier(r) to
 * fromIdentifier returns r. Any pairing outside the tables ends in InvalidEnumArgumentException
 * rather than a default, whether the sight line, rotation or identifier is unlisted. SpuProjection
 * subclasses this and changes only the folder.
 */
using System.ComponentModel;
namespace Dormebex.PrecastUnits.Catalog.Layout
{
    /// <summary>
    /// SightLine selects which four-entry table either mapping method uses, so the same input gives
    /// a different result when SightLine changes.
    /// </summary>
    public class WallProjection: LocatedCellProjection
    {
        public WallProjection()
        {
        }
        /// <summary>
        /// The path is rebuilt on every read from RootPathSvgFiles plus a backslash and Wall, so a
        /// change to the root takes effect at once; a root R gives R\Wall.
        /// </summary>
        public override string PathSvgFiles 
        { 
            get 
            {
                string s = RootPathSvgFiles;
                s += "\\Wall";
                return s;
            } 
        }
        /// <summary>
        /// Each sight line uses four of the identifiers 1 to 6 and leaves out one complementary
        /// pair: 1 and 6, 2 and 4, or 3 and 5. For example, direction_1 leaves out 1 and 6, and
        /// direction_2 leaves out 2 and 4.
        /// </summary>
        public override string toIdentifier(ESightRotation value)
        { 
            // In every table, rotations 0 and 180 land on one complementary pair and 90 and 270 on
            // another. For example, direction_3 gives 6 and 1 for 0 and 180, and 2 and 4 for 90
            // and 270.
            switch (SightLine)
            {
                case ESightLine.direction_1:
                    switch (value)
                    {
                        case ESightRotation.rotation_cw_0: return "3";
                        case ESightRotation.rotation_cw_90: return "2";
                        case ESightRotation.rotation_cw_180: return "5";
                        case ESightRotation.rotation_cw_270: return "4";
                    }
                    // Breaking instead of returning sends an unlisted rotation on to the throw
                    // below.
                    break;
                case ESightLine.direction_2:
                    switch (value)
                    {
                        case ESightRotation.rotation_cw_0: return "3";
                        case ESightRotation.rotation_cw_90: return "6";
                        case ESightRotation.rotation_cw_180: return "5";
                        case ESightRotation.rotation_cw_270: return "1";
                    }
                    break;
                case ESightLine.direction_3:
                    switch (value)
                    {
                        case ESightRotation.rotation_cw_0: return "6";
                        case ESightRotation.rotation_cw_90: return "2";
                        case ESightRotation.rotation_cw_180: return "1";
                        case ESightRotation.rotation_cw_270: return "4";
                    }
                    break;
                case ESightLine.direction_4:
                    switch (value)
                    {
                        case ESightRotation.rotation_cw_0: return "3";
                        case ESightRotation.rotation_cw_90: return "1";
                        case ESightRotation.rotation_cw_180: return "5";
                        case ESightRotation.rotation_cw_270: return "6";
                    }
                    break;
                case ESightLine.direction_5:
                    switch (value)
                    {
                        case ESightRotation.rotation_cw_0: return "1";
                        case ESightRotation.rotation_cw_90: return "2";
                        case ESightRotation.rotation_cw_180: return "6";
                        case ESightRotation.rotation_cw_270: return "4";
                    }
                    break;
                case ESightLine.direction_6:
                    switch (value)
                    {
                        case ESightRotation.rotation_cw_0: return "5";
                        case ESightRotation.rotation_cw_90: return "2";
                        case ESightRotation.rotation_cw_180: return "3";
                        case ESightRotation.rotation_cw_270: return "4";
                    }
                    break;
            }
            // Reached for a SightLine outside direction_1 to direction_6 or a rotation other than
            // the four quarter turns.
            throw new InvalidEnumArgumentException();
        }

        /// <summary>
        /// Inverse of toIdentifier, with the same pairs in each table but the sides swapped. For
        /// example, direction_2 with "6" gives rotation_cw_90, just as toIdentifier maps
        /// rotation_cw_90 to "6" there. Edit both methods together.
        /// </summary>
        public override ESightRotation fromIdentifier(string value)
        {
            switch (SightLine)
            {
                case ESightLine.direction_1:
                    // Matching is exact, so " 3", "03" or a null identifier matches no case and
                    // falls through to the throw.
                    switch (value)
                    {
                        case "3": return ESightRotation.rotation_cw_0;
                        case "2": return ESightRotation.rotation_cw_90;
                        case "5": return ESightRotation.rotation_cw_180;
                        case "4": return ESightRotation.rotation_cw_270;
                    }
                    break;
                case ESightLine.direction_2:
                    // An identifier that is valid for another sight line still fails here; "2" is
                    // left out for direction_2 and throws.
                    switch (value)
                    {
                        case "3": return ESightRotation.rotation_cw_0;
                        case "6": return ESightRotation.rotation_cw_90;
                        case "5": return ESightRotation.rotation_cw_180;
                        case "1": return ESightRotation.rotation_cw_270;
                    }
                    break;
                case ESightLine.direction_3:
                    switch (value)
                    {
                        case "6": return ESightRotation.rotation_cw_0;
                        case "2": return ESightRotation.rotation_cw_90;
                        case "1": return ESightRotation.rotation_cw_180;
                        case "4": return ESightRotation.rotation_cw_270;
                    }
                    break;
                case ESightLine.direction_4:
                    switch (value)
                    {
                        case "3": return ESightRotation.rotation_cw_0;
                        case "1": return ESightRotation.rotation_cw_90;
                        case "5": return ESightRotation.rotation_cw_180;
                        case "6": return ESightRotation.rotation_cw_270;
                    }
                    break;
                case ESightLine.direction_5:
                    switch (value)
                    {
                        case "1": return ESightRotation.rotation_cw_0;
                        case "2": return ESightRotation.rotation_cw_90;
                        case "6": return ESightRotation.rotation_cw_180;
                        case "4": return ESightRotation.rotation_cw_270;
                    }
                    break;
                case ESightLine.direction_6:
                    switch (value)
                    {
                        case "5": return ESightRotation.rotation_cw_0;
                        case "2": return ESightRotation.rotation_cw_90;
                        case "3": return ESightRotation.rotation_cw_180;
                        case "4": return ESightRotation.rotation_cw_270;
                    }
                    break;
            }
            // The same exception covers both an unknown SightLine and an identifier that is not in
            // the selected table.
            throw new InvalidEnumArgumentException();
        }
    }
}
