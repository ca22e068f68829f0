using System.Collections.Generic;
using System.ComponentModel;
using Dormebex.KoFeRaster;
using Dormebex.KoFeRaster.PG_Data;
using Dormebex.Resource;
using Xunit;

namespace Palettes.Tests
{
    /// <summary>030: the axis-grid region's edits reach the host, as the host joins the region beside the item.</summary>
    public class KoFeRasterRegionTests
    {
        public KoFeRasterRegionTests()
        {
            HostOff.Init();
            NP_KoFeRaster_UC.KoFeRaster_StringTable = new NemStringTable(typeof(NP_KoFeRaster_UC).Assembly, "NP_KoFeRaster_StringTable");
        }

        [Fact]
        public void Pitch_width_and_count_edited_in_the_grid_reach_the_host_handler_of_the_region()
        {
            KoFeRaster_Item_Raster item = new KoFeRaster_Data_Raster().PagesInput.PagesItem_X;
            CRegionProperty region = item.RasterRegionProperty;
            var seen = new List<string>();
            region.OnUpdateModifiedRaster += (s, e) => seen.Add(region.RasterPitchNumber + "x" + region.RasterPitchWidth);

            TypeDescriptor.GetProperties(region)["RasterPitchWidth"].SetValue(region, 3200.0);
            TypeDescriptor.GetProperties(region)["RasterPitchNumber"].SetValue(region, 4);
            TypeDescriptor.GetProperties(region)["RasterPitchNumber"].SetValue(region, 4);

            Assert.Equal(new[] { "1x3200", "4x3200" }, seen);
        }
    }
}
