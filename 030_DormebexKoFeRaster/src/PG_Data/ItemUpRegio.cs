/*
 * Holds one raster region's ID, pitch count and pitch width as public, freely writable fields.
 */
namespace Dormebex.KoFeRaster.PG_Data
{
    public class ItemUpRegio
    {
        public int m_RasterRegionID;
        public int m_RasterPitchNumber;
        public double m_RasterPitchWidth;


        /// <summary>
        /// Starts every instance at region 1 with a single pitch of width 500.
        /// </summary>
        public ItemUpRegio()
        {
            m_RasterRegionID    = 1;
            m_RasterPitchNumber = 1;
            m_RasterPitchWidth  = 500;
        }

        ~ItemUpRegio()
        {
        }
    }
}
