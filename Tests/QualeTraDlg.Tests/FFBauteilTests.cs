using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Dormebex.QualeTraDlg;
using Dormebex.QualeTraDlg.BewRandEinf;
using Dormebex.QualeTraDlg.Bt_Stuetze3;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Forms;
using Dormebex.SyvoLix.PG_Data;
using Xunit;

namespace QualeTraDlg.Tests
{
    /// <summary>027: precast column type 3 (cover, anchorage, stirrups) and the opening edge, as 026's view drives them.</summary>
    public class FFBauteilTests
    {
        static Bt_Stuetze3_EigenschDlg_Data Stuetze()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            return new Bt_Stuetze3_Dlg_Data().Eigensch_Dlg_BLage;
        }

        [Fact]
        public void Cover_of_four_sides_reaches_the_longitudinal_bars_as_their_mean_and_sets_their_anchorage()
        {
            Bt_Stuetze3_EigenschDlg_Data stuetze = Stuetze();
            Bt_St3_BetDeckung deckung = stuetze.Params_Dlg_BetDeckung;
            Bt_St3_LaengBewehrung laengs = stuetze.Params_Dlg_LaengBew;

            deckung.BetonDeckungGleich = false;
            deckung.BetonDeckung_Seite1 = 40;
            deckung.BetonDeckung_Seite2 = 50;
            deckung.BetonDeckung_Seite3 = 60;
            deckung.BetonDeckung_Seite4 = 70;

            Assert.Equal(55, laengs.BetonDeckung);
            Assert.Equal(AnchorageLength.Calculate(4, 1, 20, 55, eAnchorageType.Angular, 0, Val_LaengeTyp.L0), laengs.Verankerungslaenge);
            Assert.True(laengs.Uebergreifungslaenge > laengs.Verankerungslaenge);
        }

        [Fact]
        public void A_weaker_concrete_lengthens_the_anchorage_and_an_unknown_steel_grade_is_refused()
        {
            Bt_Stuetze3_EigenschDlg_Data stuetze = Stuetze();
            Bt_St3_LaengBewehrung laengs = stuetze.Params_Dlg_LaengBew;
            double c30 = laengs.Verankerungslaenge;

            stuetze.Params_Dlg_BetDeckung.BetonGuete = 2; // C20/25
            Assert.True(laengs.Verankerungslaenge > c30);

            double c20 = laengs.Verankerungslaenge;
            stuetze.Params_Dlg_BetDeckung.StahlGuete = 7;
            Assert.Equal(1, stuetze.Params_Dlg_BetDeckung.StahlGuete);
            Assert.Equal(c20, laengs.Verankerungslaenge);
        }

        [Fact]
        public void An_intermediate_stirrup_needs_an_intermediate_bar_and_cage_updates_go_to_the_host()
        {
            var data = new Bt_Stuetze3_Dlg_Data();
            Bt_Stuetze3_EigenschDlg_Data stuetze = data.Eigensch_Dlg_BLage;
            var cages = new List<string>();
            data.UpdateReinforcementCage += (s, e) => cages.Add("cage");

            stuetze.Params_Dlg_QuerBew.Aktiv_BuegelY = true;
            stuetze.Params_Dlg_LaengBew.Anzahl_Y = 0;

            Assert.Equal(1u, stuetze.Params_Dlg_LaengBew.Anzahl_Y);
            Assert.NotEmpty(cages);
        }

        [Fact]
        public void Placement_range_and_3D_page_hand_their_values_to_the_host()
        {
            var data = new Bt_Stuetze3_Dlg_Data();
            double from = -1, to = -1;
            data.Params_Dlg_3DPlacement.UpdateReinf3DPlacement_DlgData += (s, e) => { from = e.PlacmntFrom; to = e.PlacmntTo; };

            data.Params_Dlg_3DPlacement.PlacmntFrom = 100;
            data.Params_Dlg_3DPlacement.PlacmntTo = 2900;
            data.Eigensch_Dlg_BLage.Params_Dlg_LaengBew.Placement_To = 2900;

            Assert.Equal(new[] { 100.0, 2900.0 }, new[] { from, to });
            Assert.Equal(2900, data.Eigensch_Dlg_BLage.Params_Dlg_LaengBew.Placement_To);
            Assert.False(data.Dlg_3DPlacementAktiv);
            data.WorkSheetActiv(1, true);
            Assert.True(data.Dlg_3DPlacementAktiv);
        }

        [Fact]
        public void Global_set_and_replace_reach_every_cover_of_the_opening_edge()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            var rand = new BewRandEinf_Data().PGBewRandEinf_Data;

            rand.SetDataByGlobalData(new PG_GlobalSetzen_Data { Betondeckung = 35 });
            Assert.Equal("35 / 35 / 35", rand.tb_buegel.ToString());
            Assert.Equal("35 / 35 / 35 / 35 / 35", rand.tb_eisen.ToString());

            rand.tb_eisen.BetDeckungen[4] = 50.0;
            rand.ReplaceDataByGlobalData(new PG_GlobalErsetzen_Data { BetondeckungAlt = 35, BetondeckungNeu = 40 });
            Assert.Equal("40 / 40 / 40 / 40 / 50", rand.tb_eisen.ToString());

            // A copy set, replaced and edited on its own leaves the original's covers and lengths as they were.
            double length = rand.B1_schenkellaenge_L1.lb_value;
            var copy = new PG_BewRandEinf_Data(rand);
            copy.SetDataByGlobalData(new PG_GlobalSetzen_Data { Betondeckung = 20, Schenkellange = 700 });
            copy.ReplaceDataByGlobalData(new PG_GlobalErsetzen_Data { BetondeckungAlt = 20, BetondeckungNeu = 25 });
            copy.B3_schenkellaenge_H4.lb_value = 900;
            Assert.Equal("25 / 25 / 25 / 25 / 25", copy.tb_eisen.ToString());
            Assert.Equal("40 / 40 / 40", rand.tb_buegel.ToString());
            Assert.Equal("40 / 40 / 40 / 40 / 50", rand.tb_eisen.ToString());
            Assert.Equal(length, rand.B1_schenkellaenge_L1.lb_value);
            Assert.NotEqual(900, rand.B3_schenkellaenge_H4.lb_value);
        }

        /// <summary>The column's palette in a form, as 026's view picks its item, on tab Längsbewehrung and back on tab Betondeckung.</summary>
        static NP_FFBauteilUC ColumnBackOnTheCoverTab(Form form, bool equalCover)
        {
            HostJoinTests.ToDataEtc();
            var uc = new NP_FFBauteilUC { Dock = DockStyle.Fill };
            form.Controls.Add(uc);
            form.Show();
            uc.SelectedListItem = "Stuetze3";
            ((Bt_Stuetze3_Dlg_Data)uc.DataClass).Eigensch_Dlg_BLage.Params_Dlg_BetDeckung.BetonDeckungGleich = equalCover;
            uc.DLG_Ctrl.SelectedTabItemIndex = 2;
            Application.DoEvents();
            uc.DLG_Ctrl.SelectedTabItemIndex = 0;
            Application.DoEvents();
            return uc;
        }

        [Fact]
        public void A_selection_in_the_hidden_page_keeps_the_drawing_of_the_page_shown()
        {
            using (var form = new Form())
            {
                NP_FFBauteilUC uc = ColumnBackOnTheCoverTab(form, true);
                Assert.Equal("BT_STUETZE3_BETONDECKUNG_1", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);

                // The hidden Längsbewehrung grid moves its selection (as Mono's grid does when a refused input's message takes the focus).
                GridItem row = uc.DLG_Ctrl.PGTab_Panel.Get_pgNummer_PGCtrl(2).PropGrid.SelectedGridItem;
                while (row.Parent != null)
                    row = row.Parent;
                row.GridItems[1].GridItems[0].Select();

                Assert.Equal("BT_STUETZE3_BETONDECKUNG_1", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            }
        }

        [Fact]
        public void Back_on_the_cover_tab_the_drawing_of_each_side_shows_without_equal_cover()
        {
            using (var form = new Form())
            {
                NP_FFBauteilUC uc = ColumnBackOnTheCoverTab(form, false);
                Assert.Equal("BT_STUETZE3_BETONDECKUNG_2", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            }
        }

        /// <summary>A click on the palette's toolbar button, the dialog it opens given its input and answered by a click on its button <paramref name="answer"/>; whether both of its buttons lay whole inside the dialog.</summary>
        static bool AnsweredWithBothButtonsInside(NP_FFBauteilUC uc, int toolbarButton, Action<PG_DataDlg> input, string answer)
        {
            bool inside = false;
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                PG_DataDlg dlg = Application.OpenForms.OfType<PG_DataDlg>().FirstOrDefault(f => f.Visible);
                if (dlg == null)
                    return;
                timer.Stop();
                inside = new[] { "btnOK", "btnCancel" }.Select(name => dlg.Controls.Find(name, true)[0])
                    .All(b => dlg.ClientRectangle.Contains(dlg.RectangleToClient(b.RectangleToScreen(b.ClientRectangle))));
                input(dlg);
                ((Button)dlg.Controls.Find(answer, true)[0]).PerformClick();
            };
            timer.Start();
            try { HostJoinTests.Click(uc.ToolBarFunctionsControl, uc.ToolBarFunctionsControl.Buttons[toolbarButton]); }
            finally { timer.Dispose(); }
            return inside;
        }

        [Fact]
        public void Global_set_and_replace_show_both_buttons_Abbrechen_keeps_the_column_and_OK_changes_it()
        {
            using (var form = new Form { ClientSize = new Size(330, 700) })
            {
                NP_FFBauteilUC uc = ColumnBackOnTheCoverTab(form, true);
                uc.DLG_Ctrl.SelectedTabItemIndex = 2;
                Application.DoEvents();
                Bt_St3_LaengBewehrung laengs = ((Bt_Stuetze3_Dlg_Data)uc.DataClass).Eigensch_Dlg_BLage.Params_Dlg_LaengBew;
                Func<double[]> bars = () => new[] { laengs.Durchmesser_Eckeisen, laengs.Durchmesser_Zwischeneisen, laengs.Anzahl_X, laengs.Anzahl_Y };
                Action<PG_DataDlg> set = d => { ((GlobalSetzenDlg)d).Data.Durchmesser = 25; ((GlobalSetzenDlg)d).Data.Eisenanzahl = 3; };
                Action<PG_DataDlg> replace = d => { ((GlobalErsetzenDlg)d).Data.DurchmesserAlt = 25; ((GlobalErsetzenDlg)d).Data.DurchmesserNeu = 16; };

                double[] before = bars();
                Assert.True(AnsweredWithBothButtonsInside(uc, 0, set, "btnCancel"));
                Assert.Equal(before, bars());
                Assert.True(AnsweredWithBothButtonsInside(uc, 0, set, "btnOK"));
                Assert.Equal(new[] { 25.0, 25, 3, 3 }, bars());
                Assert.True(AnsweredWithBothButtonsInside(uc, 1, replace, "btnCancel"));
                Assert.Equal(new[] { 25.0, 25, 3, 3 }, bars());
                Assert.True(AnsweredWithBothButtonsInside(uc, 1, replace, "btnOK"));
                Assert.Equal(new[] { 16.0, 16, 3, 3 }, bars());
            }
        }

        [Fact]
        public void Global_set_refuses_a_bar_count_with_the_codes_own_message_and_keeps_row_and_value()
        {
            using (var form = new Form { ClientSize = new Size(330, 700) })
            {
                NP_FFBauteilUC uc = ColumnBackOnTheCoverTab(form, true);
                uc.DLG_Ctrl.SelectedTabItemIndex = 2;
                Application.DoEvents();
                List<string> shown = null;
                string selected = null;
                uint count = 0;
                AnsweredWithBothButtonsInside(uc, 0, d =>
                {
                    // "abc" typed into Eisenanzahl and Return pressed.
                    var grid = (Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid)d.Controls.Find("propertyGrid", true)[0];
                    grid.SelectedGridItem.Parent.GridItems.Cast<GridItem>().First(g => g.Label == "Eisenanzahl").Select();
                    shown = MessageBoxes.AnsweredOnReturn(grid, "abc");
                    selected = grid.SelectedGridItem.Label;
                    count = ((GlobalSetzenDlg)d).Data.Eisenanzahl;
                }, "btnCancel");
                Assert.Equal(new[] { "\"abc\" ist keine gültige Eisenanzahl." }, shown);
                Assert.Equal("Eisenanzahl", selected);
                Assert.Equal(1u, count);
            }
        }

        [Fact]
        public void A_cover_text_with_the_wrong_count_or_a_negative_value_is_refused()
        {
            var converter = new Dormebex.SyvoLix.Converters.Converter_Betondeckung_3();
            Assert.Equal("30 / 25 / 20", converter.ConvertFrom("30 / 25 / 20").ToString());
            Assert.Throws<System.ArgumentException>(() => converter.ConvertFrom("30 / 25"));
            Assert.Throws<System.ArgumentException>(() => converter.ConvertFrom("30 / -5 / 20"));
        }
    }
}
