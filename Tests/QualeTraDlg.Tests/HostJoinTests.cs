using System;
using System.ComponentModel;
using System.IO;
using Dormebex.QualeTraDlg;
using Dormebex.QualeTraDlg.Eisendarst_Modif;
using Dormebex.SyvoLix.PG_Data;
using Xunit;

namespace QualeTraDlg.Tests
{
    /// <summary>025 and 036 as the host joins them: the bar drawing follows its display, the placement display keeps its graphic.</summary>
    public class HostJoinTests
    {
        /// <summary>Outside the host, as the host stand-in runs: the working folder at data/ETC.</summary>
        static void ToDataEtc()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            for (DirectoryInfo d = new DirectoryInfo(Path.GetDirectoryName(typeof(HostJoinTests).Assembly.Location)); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, "data", "ETC", "Config.Net")))
                {
                    Environment.CurrentDirectory = Path.Combine(d.FullName, "data", "ETC");
                    return;
                }
        }

        [Fact]
        public void Angular_bars_redraw_the_graphic_with_the_angular_drawing()
        {
            ToDataEtc();
            using (var uc = new NP_EisendarstModif_UC())
            {
                uc.SetActualSelectedItemToUC();
                var data = (PG_EisendarstModif)uc.DataClass;
                data.Eisen[0].ChangeSvgFileEvent += (s, svg) => uc.DLG_Ctrl.RefreshPictureByActualTabItem();
                Assert.Equal("Rund", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);

                TypeDescriptor.GetProperties(data.Eisen[0])["RundEckig"].SetValue(data.Eisen[0], false);

                Assert.Equal("Eckig", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            }
        }

        [Fact]
        public void The_placement_display_handed_its_placements_keeps_the_graphic_it_loaded()
        {
            ToDataEtc();
            using (var uc = new NP_VerlegedarstModif_UC())
            {
                uc.SetActualSelectedItemToUC();
                var data = new Dormebex.QualeTraDlg.Verlegedarst_Modif.PG_VerlegedarstModif();
                data.Realloc_VerlegedarstModif_Data(2);
                uc.DataClass = data;

                Assert.Equal("Verlegedarstellung", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                Assert.NotEmpty(uc.DLG_Ctrl.ActiveGraphicControl.AgView.Document.GetBaseArray());
            }
        }
    }
}
