using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.NBase.Objects;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.QualeTraDlg;
using Dormebex.QualeTraDlg.Eisendarst_Modif;
using Dormebex.QualeTraDlg.Verlegedarst_Modif;
using Dormebex.UserControl.NemPropertyPage;
using Xunit;

namespace QualeTraDlg.Tests
{
    /// <summary>025 and 036 as the host joins them: the bar drawing follows its display, the placement display keeps its graphic and shows its areas, a click sets a mode in every placement.</summary>
    public class HostJoinTests
    {
        /// <summary>Outside the host, as the host stand-in runs: the working folder at data/ETC.</summary>
        internal static void ToDataEtc()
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
                Assert.Equal(new[] { "ECKIG" }, AreasShownWithLabels(uc.DLG_Ctrl));
            }
        }

        [Fact]
        public void A_function_button_the_host_adds_is_seen_and_its_click_is_handed_on_with_its_event()
        {
            ToDataEtc();
            var uc = new NP_EisendarstModif_UC { Dock = DockStyle.Fill };
            uc.AddToolBarButtonFromEvent(0, 7, 0, 0);
            object pushed = null;
            uc.EventButtonPush += (s, e) => pushed = ((ToolBarButton)s).Tag;
            using (Form form = new Form { ClientSize = new Size(330, 700) })
            {
                form.Controls.Add(uc);
                form.Show();
                uc.Palette_UserControl_Load(false);
                Application.DoEvents();
                Click(uc.ToolBarFunctionsControl, uc.ToolBarFunctionsControl.Buttons[0]);
                Assert.Equal(7u, pushed);
            }
        }

        /// <summary>A click on a toolbar button, as the mouse gives it.</summary>
        internal static void Click(ToolBar bar, ToolBarButton button)
        {
            var at = new MouseEventArgs(MouseButtons.Left, 1, button.Rectangle.X + button.Rectangle.Width / 2, button.Rectangle.Y + button.Rectangle.Height / 2, 0);
            typeof(Control).GetMethod("OnMouseDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(bar, new object[] { at });
            typeof(Control).GetMethod("OnMouseUp", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(bar, new object[] { at });
        }

        /// <summary>The bar display as the host starts it (start, item, last state), joins its redraw and hands in its display (without one, the palette's own).</summary>
        static NP_EisendarstModif_UC StartBarDisplay(bool? round)
        {
            var uc = new NP_EisendarstModif_UC();
            uc.Palette_UserControl_Load(false);
            uc.SetActualSelectedItemToUC();
            uc.Read_LastState();
            var data = (PG_EisendarstModif)uc.DataClass;
            data.Eisen[0].ChangeSvgFileEvent += (s, svg) => uc.DLG_Ctrl.RefreshPictureByActualTabItem();
            data.Eisen[0].RundEckig = round ?? data.Eisen[0].RundEckig;
            return uc;
        }

        [Fact]
        public void Started_again_without_a_display_the_graphic_draws_the_one_the_palette_starts_with()
        {
            ToDataEtc();
            StartBarDisplay(false).Palette_UserControl_Close();

            using (NP_EisendarstModif_UC uc = StartBarDisplay(null))
            {
                Assert.False(((PG_EisendarstModif)uc.DataClass).Eisen[0].RundEckig);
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
                uc.RefreshDataClass(data);

                Assert.Equal("Verlegedarstellung", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                Assert.NotEmpty(uc.DLG_Ctrl.ActiveGraphicControl.AgView.Document.GetBaseArray());
            }
        }

        /// <summary>The areas of the graphic shown, each with its label, not painted over in the label's colour, inside the drawing's extent.</summary>
        static List<string> AreasShownWithLabels(BaseDLG_Ctrl frame)
        {
            var doc = frame.ActiveGraphicControl.AgView.Document;
            Rectangle inner = doc.GetRectDoc(false);
            inner.Inflate(-1, -1);
            var shown = new List<string>();
            foreach (GroupObject area in doc.GetBaseArray().OfType<GroupObject>())
            {
                Text label = area.GroupObjectArray.OfType<Text>().Single();
                Rectangle r = Rectangle.Empty;
                area.GetBoundingRect(ref r);
                if (label.AktText == area.Mlname && inner.Contains(r)
                    && !area.GroupObjectArray.OfType<Polyline>().Any(p => p.IsFilled && p.FillColor == label.Color))
                    shown.Add(area.Mlname);
            }
            return shown;
        }

        [Fact]
        public void The_placement_display_shows_each_area_with_its_label()
        {
            ToDataEtc();
            using (var uc = new NP_VerlegedarstModif_UC())
            {
                uc.SetActualSelectedItemToUC();

                Assert.Equal(new[] { "ALLE", "MITTIG", "BELIEBIG", "KLAPPEN", "UNSICHT" }, AreasShownWithLabels(uc.DLG_Ctrl));
            }
        }

        [Fact]
        public void At_every_start_a_click_on_a_mode_sets_it_in_every_placement_handed_in()
        {
            ToDataEtc();
            foreach (int placements in new[] { 3, 2 })
            {
                var uc = new NP_VerlegedarstModif_UC { Dock = DockStyle.Fill };
                using (Form form = new Form())
                {
                    form.Controls.Add(uc);
                    form.Show();
                    // As the host's view starts it (the second start reads the state the first kept), then hands in its own placements.
                    uc.Palette_UserControl_Load(false);
                    uc.SetActualSelectedItemToUC();
                    var data = new PG_VerlegedarstModif();
                    data.Realloc_VerlegedarstModif_Data(placements);
                    var events = new List<PG_Verlegedarst_Modif>();
                    foreach (PG_Verlegedarst_Modif v in data.Verlege)
                        v.ChangeToBeliebige += (s, e) => events.Add((PG_Verlegedarst_Modif)s);
                    uc.RefreshDataClass(data);
                    Application.DoEvents();
                    NemPG_PropertyGrid grid = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;
                    GridItem root = grid.SelectedGridItem;
                    while (root.Parent != null)
                        root = root.Parent;
                    grid.SelectedGridItem = root.GridItems[0].GridItems.Cast<GridItem>().Single(row => row.PropertyDescriptor.Name == "Type_Beliebige");

                    // A click in the row's check box, as the grid's edit box hands it on.
                    typeof(NemPG_PropertyGrid).GetMethod("GridViewEdit_MouseDown", BindingFlags.Instance | BindingFlags.NonPublic)
                        .Invoke(grid, new object[] { grid, new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0) });

                    Assert.All(data.Verlege, v => Assert.True(v.Type_Beliebige));
                    Assert.Equal(data.Verlege, events);
                    uc.Palette_UserControl_Close();
                }
            }
        }
    }
}
