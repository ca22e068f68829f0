using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.KoFeRaster;
using Dormebex.Masslinie;
using Dormebex.UserControl.NemPropertyPage;
using Microsoft.Win32;
using Xunit;

namespace Palettes.Tests
{
    /// <summary>
    /// The frame's own menu on a right click in the grid of a palette shown as the host's views show it (start, item,
    /// close); its items, each clicked, do their job.
    /// </summary>
    public class PaletteFrameTests : IDisposable
    {
        readonly Form m_Form = new Form { ClientSize = new System.Drawing.Size(330, 700) };
        Palette_UserControl m_Palette;

        public PaletteFrameTests()
        {
            HostOff.Init();
        }

        public void Dispose()
        {
            m_Form.Dispose();
            Registry.CurrentUser.DeleteSubKeyTree(m_Palette.MainRegistryKey, false);
            File.Delete(m_Palette.GetLastStateFileName(null));
        }

        /// <summary>The palette on the form, started as the host's view starts it, shown on its item.</summary>
        Palette_UserControl Start(Palette_UserControl uc)
        {
            // No layout, item or last state kept from an earlier start.
            if (m_Palette == null)
                Registry.CurrentUser.DeleteSubKeyTree(uc.MainRegistryKey, false);
            m_Palette = uc;
            m_Form.Controls.Clear();
            uc.Dock = DockStyle.Fill;
            m_Form.Controls.Add(uc);
            m_Form.Show();
            uc.Palette_UserControl_Load(false);
            uc.SetActualSelectedItemToUC();
            // Past its quick input.
            uc.DLG_Ctrl.ItemIndex = 1;
            Application.DoEvents();
            return uc;
        }

        static NemPG_PropertyGrid Grid(Palette_UserControl uc) => uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;

        /// <summary>A right click on the grid's selected row: the menu's items; the item named clicked.</summary>
        static string[] Menu(Palette_UserControl uc, string click) => GridMenus.RightClick(Grid(uc), Grid(uc).SelectedGridItem, click).ToArray();

        [Theory]
        [InlineData("KoFeRaster", "Connection_Raster_X")]
        [InlineData("Masslinie", "Masslinie")]
        public void ActiveGraphic_ShowsTheItemsDrawing_AndHidesIt(string palette, string drawing)
        {
            Palette_UserControl uc = Start(palette == "Masslinie" ? (Palette_UserControl)new NPMasslinieUC() : new NP_KoFeRaster_UC());
            Assert.False(uc.DLG_Ctrl.GrafikVisible);
            Assert.Contains("Aktive Grafik", Menu(uc, "Aktive Grafik"));
            Assert.True(uc.DLG_Ctrl.GrafikVisible);
            Assert.Equal(drawing, uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            Assert.Contains("✓ Aktive Grafik", Menu(uc, "Aktive Grafik"));
            Assert.False(uc.DLG_Ctrl.GrafikVisible);
        }

        [Fact]
        public void Description_HidesTheHelpOnAllPages_KeptForTheNextStart_AndShowsIt()
        {
            Palette_UserControl uc = Start(new NP_KoFeRaster_UC());
            Assert.Equal(new[] { "Zur Schnelleingabe hinzufügen", "Zur Schnelleingabe wechseln", "-", "Aktive Grafik", "✓ Beschreibung", "✓ Funktionsleiste" },
                Menu(uc, "Beschreibung"));
            Assert.Equal(new[] { false, false }, Pages(uc));
            uc.Palette_UserControl_Close();

            uc = Start(new NP_KoFeRaster_UC());
            Assert.Equal(new[] { false, false }, Pages(uc));
            Assert.Contains("Beschreibung", Menu(uc, "Beschreibung"));
            Assert.Equal(new[] { true, true }, Pages(uc));

            // Each page shown in turn (Mono's grid tells its help pane visible only on a page shown), then the first again.
            bool[] Pages(Palette_UserControl shown)
            {
                TabControl tabs = shown.DLG_Ctrl.PGTab_Panel.Tab_Control();
                bool[] help = new bool[tabs.TabCount];
                for (int i = tabs.TabCount - 1; i >= 0; i--)
                {
                    tabs.SelectedIndex = i;
                    help[i] = ((BasePG_Ctrl)tabs.TabPages[i].Controls[0]).PropGrid.HelpVisible;
                }
                return help;
            }
        }

        [Fact]
        public void Description_AfterAStartInTheModificationMode_IsKeptAsTheUserLeftIt()
        {
            foreach (bool shown in new[] { true, false })
            {
                Palette_UserControl uc = Start(new NP_KoFeRaster_UC());
                if (!shown)
                    Menu(uc, "Beschreibung");
                uc.Palette_UserControl_Close();

                // Closed without any input, as the host starts the modification mode.
                uc = Start(new NP_KoFeRaster_UC());
                ((NP_KoFeRaster_UC)uc).SetModifySelectedItemToUC("ID_Modify");
                Application.DoEvents();
                uc.Palette_UserControl_Close();

                Assert.Equal(shown, Grid(Start(new NP_KoFeRaster_UC())).HelpVisible);
            }
        }

        [Fact]
        public void FunctionToolbar_IsHiddenAndShown_ItsCheckMarkFollowing()
        {
            Palette_UserControl uc = Start(new NP_KoFeRaster_UC());
            Assert.Contains("✓ Funktionsleiste", Menu(uc, "Funktionsleiste"));
            Assert.False(uc.ToolBarFunctionsControl.Visible);
            Assert.Contains("Funktionsleiste", Menu(uc, "Funktionsleiste"));
            Assert.True(uc.ToolBarFunctionsControl.Visible);
            Assert.Contains("✓ Funktionsleiste", Menu(uc, null));
        }
    }
}
