/*
 * Reuses the wall's rotation-to-identifier tables unchanged and only redirects SVG lookups to an
 * SPU subfolder of RootPathSvgFiles.
 */
namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class SpuProjection: WallProjection
    {
        public SpuProjection()
        {
        }
        
        public override string PathSvgFiles 
        { 
            get 
            {
                string s = RootPathSvgFiles;
                s += "\\SPU";
                return s;
            } 
        }
    }
}
