using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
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

        /// <summary>The palette on the axis grid, as the host's view picks it.</summary>
        class Palette : NP_KoFeRaster_UC
        {
            public Palette() { m_selectedListItem = "ID_Raster"; SetActualSelectedItemToUC(); }
        }

        [Fact]
        public void A_refused_pitch_count_goes_back_to_the_checks_default_with_the_refusal_alone()
        {
            Palette uc = new Palette { Dock = DockStyle.Fill };
            using (Form form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                // The host's palette window shows the entry's settings (ShowPalette).
                uc.DLG_Ctrl.ItemIndex = 1;
                Application.DoEvents();
                CRegionProperty region = ((KoFeRaster_Data_Raster)uc.DataClass).PagesInput.PagesItem_X.RasterRegionProperty;
                region.RasterPitchNumber = 3;
                GridItem root = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.SelectedGridItem;
                while (root.Parent != null)
                    root = root.Parent;
                GridItem row = root.GridItems[0].GridItems["Bereich"].GridItems["Anzahl Felder"];
                // The region opened and its rows drawn, as before a user types into one.
                row.Parent.Expanded = true;
                Application.DoEvents();
                // What Mono's grid does with the text typed into the row (TrySetEntry), its message boxes answered.
                List<string> shown = MessageBoxes.AnsweredDuring(() =>
                    row.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(row, new object[] { "0", null }));

                Assert.Equal(new[] { "Der Wert liegt außerhalb des zulässigen Bereichs." }, shown);
                Assert.Equal(1, region.RasterPitchNumber);
            }
        }
    }
}
