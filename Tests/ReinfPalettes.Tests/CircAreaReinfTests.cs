using System.Collections.Generic;
using System.Windows.Forms;
using Dormebex.CircAreaReinf;
using Dormebex.PropertyGrid.Commands;
using Xunit;

namespace ReinfPalettes.Tests
{
    /// <summary>The host's choice of the list item, as the palette's list sets it.</summary>
    class CircAreaUC : NP_CircAreaPropUC
    {
        public void Select(string item) { m_selectedListItem = item; SetActualSelectedItemToUC(); }
    }

    public class CircAreaReinfTests
    {
        public CircAreaReinfTests() { HostData.Init(); }

        static NP_CircAreaCrossSectionData CrossSection()
        {
            new NP_CircAreaPropUC().Dispose();   // the palette's string table, which the data reads
            var cs = new NP_CircAreaCrossSectionData();
            cs.ConcreteCoverageOverall = 30;
            cs.BarDiameter = 10;
            cs.PlacementDistance = 200;
            cs.SetContourLength(1000);
            return cs;
        }

        [Fact]
        public void BarsAndPitchFollowTheContour()
        {
            NP_CircAreaCrossSectionData cs = CrossSection();
            // free length 1000 - 30 - 30 - 10 = 930: 4 spacings of 200 and 5 bars, 130 left over at the end
            Assert.Equal(5, cs.PlacementNumber);
            Assert.Equal(0.0, cs.MarginOffsetStartValue);
            Assert.Equal(130.0, cs.MarginOffsetEndValue, 6);
            cs.MarginOffsetDistribution = NP_CircAreaPropUC.StringTableUC.GetString("IDSR_MARGIN_OFFSET_DVAL_CENTER");
            Assert.Equal(65.0, cs.MarginOffsetStartValue, 6);
            Assert.Equal(65.0, cs.MarginOffsetEndValue, 6);
            // by count: 5 bars share the free length in 4 equal gaps
            cs.PlacementNumber = 5;
            Assert.Equal(232.5, cs.PlacementDistance, 6);
            Assert.Equal(0.0, cs.MarginOffsetEndValue);
            Assert.Equal(10 * 10 * System.Math.PI / 4 / 232.5 * 10, cs.PlacementReinfExtent, 6);
            // one bar has no gap: the pitch and the extent stay as they were
            cs.PlacementNumber = 1;
            Assert.Equal(232.5, cs.PlacementDistance, 6);
            Assert.Equal(10 * 10 * System.Math.PI / 4 / 232.5 * 10, cs.PlacementReinfExtent, 6);
        }

        [Fact]
        public void LimitsAndRefusedSteelGrade()
        {
            NP_CircAreaCrossSectionData cs = CrossSection();
            var distance = (PropertyValidationCommand)cs.PropertyValidationCommands["PlacementDistance"];
            Assert.Equal(10.0, distance.MinValue);   // not closer than one diameter
            Assert.Equal(930.0, distance.MaxValue);  // not wider than the free length
            cs.SteelQuality = 0;
            Assert.Equal(1, cs.SteelQuality);
        }

        [Fact]
        public void SelectionAndChangesRaiseTheHostEvents()
        {
            var uc = new CircAreaUC();
            var events = new List<ValueChangedEventArgs>();
            int marks = 0;
            uc.ValueChangedEvent += (s, e) => events.Add(e);
            uc.GetStartMarkNumber += (s, e) => marks++;

            uc.Select("NP_Spiral_Item1");
            Assert.Single(events);
            Assert.True(events[0].ReinfTypeChanged && events[0].CreateSpiralReinf && !events[0].CreateCircularReinf);
            Assert.True(uc.SpiralActive);
            Assert.Equal(0, marks);

            uc.Select("NP_CircAreaReinf_Item1");
            Assert.Equal(1, marks);                   // a start mark number for every circular area
            Assert.True(events[1].CreateCircularReinf && !events[1].CreateSpiralReinf);

            uc.ModifyState = true;
            uc.GetCircAreaCrossSectionDataObject().BarDiameter = 16;
            Assert.True(events[2].RecalcGeometry);
            Assert.Equal(2, marks);                   // in modify state a new geometry asks again

            uc.NotificationDisabled = true;
            uc.GetCircAreaCrossSectionDataObject().BarDiameter = 20;
            uc.Select("unknown");                     // an unknown item changes nothing
            Assert.Equal(3, events.Count);
            Assert.True(uc.CircAreaActive);
            uc.Dispose();
        }

        [Fact]
        public void BackOnTheCrossSectionTabOnlyItsDrawingShows()
        {
            var uc = new CircAreaUC { Dock = DockStyle.Fill };
            using (var form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                uc.Select("NP_CircAreaReinf_Item1");
                uc.GetCircAreaCrossSectionDataObject().EqualCCCoverage = false;
                Application.DoEvents();
                Assert.Equal("KB_Querschnitt_03", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);

                // Tab Erweitert: its data sends its drawing, as on its grid's first selection.
                uc.DLG_Ctrl.SelectedTabItemIndex = 2;
                uc.GetCircAreaExtendedDataObject().SetSvgFile();
                Application.DoEvents();
                Assert.Equal("KB_Erweitert_01", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                uc.DLG_Ctrl.SelectedTabItemIndex = 0;
                Application.DoEvents();
                Assert.Equal("KB_Querschnitt_03", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);

                // The hidden Verlegung grid moves its selection into another section (as Mono's grid does when a
                // refused input's message takes the focus): only the page shown draws.
                GridItem root = uc.DLG_Ctrl.PGTab_Panel.Get_pgNummer_PGCtrl(1).PropGrid.SelectedGridItem;
                while (root.Parent != null)
                    root = root.Parent;
                foreach (GridItem category in root.GridItems)
                    foreach (GridItem row in category.GridItems)
                        if (row.PropertyDescriptor.Name == "FirstLength")
                            row.Select();
                Assert.Equal("KB_Querschnitt_03", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            }
        }

        [Fact]
        public void ACategoryRowCanBeChosenAndLeft()
        {
            var uc = new CircAreaUC { Dock = DockStyle.Fill };
            using (var form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                foreach (string item in new[] { "NP_Spiral_Item1", "NP_CircAreaReinf_Item1" })
                {
                    int page = item == "NP_Spiral_Item1" ? 0 : 1;   // the spiral's cross section, the area's placement
                    uc.Select(item);
                    uc.DLG_Ctrl.SelectedTabItemIndex = page;
                    Application.DoEvents();
                    PropertyGrid grid = uc.DLG_Ctrl.PGTab_Panel.Get_pgNummer_PGCtrl(page).PropGrid;
                    GridItem root = grid.SelectedGridItem;
                    while (root.Parent != null)
                        root = root.Parent;
                    foreach (GridItem category in root.GridItems)
                    {
                        category.Select();
                        foreach (GridItem row in category.GridItems)
                            row.Select();
                    }
                }
            }
        }

        [Fact]
        public void TheSpiralPickedShowsItsCrossSectionAtOnce()
        {
            var uc = new CircAreaUC { Dock = DockStyle.Fill };
            using (var form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                uc.Select("NP_CircAreaReinf_Item1");
                Application.DoEvents();

                uc.Select("NP_Spiral_Item1");
                Assert.Equal("WB_Querschnitt_06", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            }
        }
    }
}
