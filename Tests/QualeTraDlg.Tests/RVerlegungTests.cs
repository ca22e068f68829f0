using System;
using System.Linq;
using System.Windows.Forms;
using Dormebex.NBase.Objects;
using Dormebex.Nem_AktiveGrafik.Objects;
using Dormebex.QualeTraDlg;
using Dormebex.QualeTraDlg.RVerlegung_Modif;
using Xunit;

namespace QualeTraDlg.Tests
{
    /// <summary>034: modifying a bar placement, driven as 033's view drives it.</summary>
    public class RVerlegungTests
    {
        [Fact]
        public void Placement_length_spreads_the_bars_and_gives_the_reinforcement_per_metre_with_the_parameter_diameter()
        {
            var data = new RVerl_Modif_Dlg_Data("general");
            data.InitDataClassDelegats();
            data.Data_ModifParameter.VerlDurchmesser = 10;
            RVerlModif_General general = data.Data_ModifGeneral[0];
            int updates = 0;
            general.UpdateBarsLinearPlacement_DlgData += (s, e) => updates++;

            general.InitPlacementLength(600);
            Assert.Equal(2u, general.StabAnzahl);
            Assert.Equal(600, general.StabAbstand, 6);

            general.SetIsInitialisiert(true);
            general.StabAnzahl = 5;

            Assert.Equal(150, general.StabAbstand, 6);
            Assert.Equal(5 * Math.PI * 100 / 4 / 600, general.AsAmMeter, 6);
            Assert.Equal(1, updates);
        }

        [Fact]
        public void Fewer_than_two_bars_are_refused_and_the_count_before_stays()
        {
            var data = new RVerl_Modif_Dlg_Data("general");
            RVerlModif_General general = data.Data_ModifGeneral[0];
            general.InitPlacementLength(600);
            general.SetIsInitialisiert(true);
            general.StabAnzahl = 4;

            general.StabAnzahl = 1;

            Assert.Equal(4u, general.StabAnzahl);
            Assert.Equal(200, general.StabAbstand, 6);
        }

        [Fact]
        public void An_As_per_metre_too_small_for_two_bars_is_refused_and_the_bars_before_stay()
        {
            RVerlModif_General general = new RVerl_Modif_Dlg_Data("general").Data_ModifGeneral[0];
            general.InitPlacementLength(600);
            general.SetIsInitialisiert(true);
            general.StabAnzahl = 4;
            double asBefore = general.AsAmMeter;

            general.AsAmMeter = 0.01;

            Assert.Equal(4u, general.StabAnzahl);
            Assert.Equal(200, general.StabAbstand, 6);
            Assert.Equal(asBefore, general.AsAmMeter, 6);
        }

        [Fact]
        public void A_rotation_count_or_As_per_degree_giving_fewer_than_two_bars_is_refused_and_later_counts_reach_the_host()
        {
            // A rotation row that was handed no angle, as 033's view hands it only to the first.
            RVerlModif_Rotation rotation = new RVerl_Modif_Dlg_Data("rotation").Data_ModifRotation[0];
            int updates = 0;
            rotation.UpdateBarsLinearPlacement_DlgData += (s, e) => updates++;
            rotation.SetIsInitialisiert(true);

            rotation.StabAnzahl = 1;
            Assert.Equal(2u, rotation.StabAnzahl);
            rotation.StabAnzahl = 4;
            Assert.Equal(2, updates);

            rotation.AsAmGrad = 0.001;
            Assert.Equal(4u, rotation.StabAnzahl);
        }

        [Fact]
        public void A_count_below_two_before_the_length_is_handed_in_falls_back_to_two_bars()
        {
            RVerlModif_General general = new RVerl_Modif_Dlg_Data("general").Data_ModifGeneral[0];
            general.SetIsInitialisiert(true);
            general.StabAnzahl = 1;
            Assert.Equal(2u, general.StabAnzahl);
        }

        [Fact]
        public void A_count_typed_on_the_rotation_tab_spreads_the_placement_angle_and_reaches_the_host()
        {
            HostJoinTests.ToDataEtc();
            var uc = new NP_RVerlegungUC { Dock = DockStyle.Fill };
            using (Form form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                // As 033's view: the item picks the tab, the first rotation row gets the placement angle, its updates are heard.
                uc.SelectedListItem = "rotation";
                RVerlModif_Rotation rotation = ((RVerl_Modif_Dlg_Data)uc.DLG_Ctrl.DataClass).Data_ModifRotation[0];
                rotation.InitPlacementAngle(90);
                int updates = 0;
                rotation.UpdateBarsLinearPlacement_DlgData += (s, e) => updates++;
                rotation.SetIsInitialisiert(true);
                // As 033's view after handing its data in, then the angle row picked: its active text shows the angle handed in.
                uc.DLG_Ctrl.InitAllActiveValueInGraphic();
                Application.DoEvents();
                GridItem row = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.SelectedGridItem.Parent.GridItems.Cast<GridItem>().Single(r => r.PropertyDescriptor.Name == "StabAnzahl");
                row.Parent.GridItems.Cast<GridItem>().Single(r => r.PropertyDescriptor.Name == "DeltaWinkel").Select();
                GroupObject angle = uc.DLG_Ctrl.ActiveGraphicControl.AgView.Document.GetBaseArray().OfType<GroupObject>().First(g => g.Mlname == "VMG1");
                Assert.EndsWith("90.000", angle.GroupObjectArray.OfType<Text>().Single().AktText);

                // The text typed into the row, as Mono's grid sets it (PropertyGridView.TrySetEntry).
                object[] typed = { "4", null };
                row.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(row, typed);

                Assert.Equal(30, rotation.DeltaWinkel, 6);
                Assert.Equal(1, updates);
                // The angle row's active text in the graphic shows the new angle.
                Assert.EndsWith("30.000", angle.GroupObjectArray.OfType<Text>().Single().AktText);
            }
        }

        [Fact]
        public void The_list_item_picks_the_general_or_the_rotation_tab()
        {
            Assert.True(new RVerl_Modif_Dlg_Data("rotation").Dlg_Modif_RotationAktiv);
            Assert.False(new RVerl_Modif_Dlg_Data("rotation").Dlg_Modif_GeneralAktiv);
            Assert.True(new RVerl_Modif_Dlg_Data("general").Dlg_Modif_GeneralAktiv);
        }

        [Fact]
        public void Global_set_and_replace_find_nothing_to_set_on_the_placement_pages_and_the_palette_stays()
        {
            HostJoinTests.ToDataEtc();
            var uc = new NP_RVerlegungUC { Dock = DockStyle.Fill };
            using (Form form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            {
                form.Controls.Add(uc);
                form.Show();
                uc.SelectedListItem = "general";
                Application.DoEvents();
                object data = uc.DLG_Ctrl.DataClass;
                // A click on each of the two buttons, as the mouse gives it: the pages are no reinforcement descriptors.
                foreach (ToolBarButton button in uc.ToolBarFunctionsControl.Buttons)
                    HostJoinTests.Click(uc.ToolBarFunctionsControl, button);
                Assert.Equal(2, uc.ToolBarFunctionsControl.Buttons.Count);
                Assert.Same(data, uc.DLG_Ctrl.DataClass);
            }
        }
    }
}
