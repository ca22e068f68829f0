// 011's FEM slab palette as 012's view exchanges an element's data with it.
using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.NemAll_FemPlatte;
using Dormebex.UserControl.NemPropertyPage;
using Microsoft.Win32;
using Xunit;

namespace FemModeler.Tests
{
    /// <summary>The host's choice of an element being changed (code 40 + element), as 012's view hands it in.</summary>
    class FemUC : NemAll_FemPlatteUC
    {
        public void Select(int code)
        {
            m_selectedListItem = code.ToString();
            // The host's input function (a native call) is not there outside the host.
            try { SetActualSelectedItemToUC(); }
            catch (DllNotFoundException) { }
        }
    }

    public class HostDataExchangeTests
    {
        public HostDataExchangeTests()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
            for (DirectoryInfo d = new DirectoryInfo(Path.GetDirectoryName(typeof(HostDataExchangeTests).Assembly.Location)); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, "data", "ETC", "Config.Net")))
                {
                    Environment.CurrentDirectory = Path.Combine(d.FullName, "data", "ETC");
                    break;
                }
        }

        [Fact]
        public void A_wall_handed_in_by_the_host_reads_back_with_its_values()
        {
            using (var uc = new FemUC())
            {
                uc.Select(42);

                Assert.Equal(0, uc.SetWandAllPGData(300, 1, 5, 1, -1, 1, -1, 1, true));

                double dicke = 0, z = 0, achse = 0, senkrecht = 0, emodul = 0;
                int zCount = 0, achseCount = 0, senkrechtCount = 0, mat = 0;
                bool zugfeder = false;
                string wand = null, material = null;
                Assert.Equal(0, uc.GetWandAllPGData(ref dicke, ref zCount, ref z, ref achseCount, ref achse, ref senkrechtCount, ref senkrecht, ref mat, ref zugfeder, ref emodul, ref wand, ref material));
                Assert.Equal(new[] { 300.0, 5.0 }, new[] { dicke, z });
                Assert.True(zugfeder);
                Assert.Equal(300.0, ((Wand_Data)uc.DataClass).Allgemein[0].Dicke);
            }
        }

        [Fact]
        public void A_new_wall_gives_its_material_s_modulus()
        {
            using (var uc = new FemUC())
            {
                uc.DeleteMaterialList();
                uc.AddMaterialDataToList(1, "Stahlbeton", (int)NA_FP_Material_Type_Enum.Stahlbeton, 0, 0, false, false, 0, 0, 0,
                    0, 0, 0, 0, 0, 0, 0, 0, 0, 31000, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                uc.Select(42);
                double dicke = 0, z = 0, achse = 0, senkrecht = 0, emodul = 0;
                int zCount = 0, achseCount = 0, senkrechtCount = 0, mat = 0;
                bool zugfeder = false;
                string wand = null, material = null;
                uc.GetWandAllPGData(ref dicke, ref zCount, ref z, ref achseCount, ref achse, ref senkrechtCount, ref senkrecht, ref mat, ref zugfeder, ref emodul, ref wand, ref material);
                Assert.Equal(31000.0, emodul);
                uc.Select(43);
                Assert.Equal(31000.0, ((Stuetze_Data)uc.DataClass).Abmessungen[0].Mat_Emodul);
            }
        }

        [Fact]
        public void A_material_id_the_list_no_longer_holds_reads_back_as_a_listed_one()
        {
            using (var uc = new FemUC())
            {
                uc.DeleteMaterialList();
                uc.AddMaterialDataToList(1, "Stahlbeton", (int)NA_FP_Material_Type_Enum.Stahlbeton, 0, 0, false, false, 0, 0, 0,
                    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                uc.Select(41);
                uc.SetPlatteAllPGData("Decke", 1, 3000, 0, 200, 30, 30, 30, 30, 0, 0, 7, false, 1, 0, false);
                Assert.Equal(1, ((Platte_Data)uc.DataClass).Allgemein[0].MaterialID);
                uc.Select(42);
                uc.SetWandAllPGData(300, 1, 5, 1, -1, 1, -1, 7, true);
                Assert.Equal(1, ((Wand_Data)uc.DataClass).Allgemein[0].MaterialID);
                uc.Select(43);
                uc.SetStuetzeAllPGData((int)NA_FP_Stuetze_Form_Enum.Rechteck, 300, 300, 0, 0, 0, 7, false, (int)NA_FP_Lagerb_Count_Enum.Starr, -1, 1, -1, 1, -1);
                Assert.Equal(1, ((Stuetze_Data)uc.DataClass).Abmessungen[0].MaterialID);
            }
        }

        [Fact]
        public void A_parapet_handed_in_with_the_host_material_id_shows_that_material_and_gives_the_id_back()
        {
            using (var uc = new FemUC())
            {
                uc.DeleteMaterialList();
                uc.AddMaterialDataToList(1, "Stahlbeton", (int)NA_FP_Material_Type_Enum.Stahlbeton, 0, 0, false, false, 0, 0, 0,
                    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                uc.AddMaterialDataToList(2, "Mauerwerk", (int)NA_FP_Material_Type_Enum.Mauerwerk, 0, 0, false, false, 0, 0, 0,
                    0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                uc.Select(45);

                // 3: hung in front (vorgehängt) without UK, as GetBruestungAllPGData gives it.
                Assert.Equal(0, uc.SetBruestungAllPGData(3, 200, 1000, 200, 800, 0.3, 1, 40, 40, 2));

                int art = 0, mat = 0;
                double bo = 0, d0 = 0, bm = 0, d1 = 0, lt = 0, lb = 0, oben = 0, unten = 0;
                uc.GetBruestungAllPGData(ref art, ref bo, ref d0, ref bm, ref d1, ref lt, ref lb, ref oben, ref unten, ref mat);
                Assert.Equal("Mauerwerk", ((Bruestung_Data)uc.DataClass).Abmessungen[0].MaterialList);
                Assert.Equal(2, mat);
                Assert.Equal(3, art);
            }
        }

        [Fact]
        public void A_parapet_chosen_after_the_start_shows_its_own_title_across_its_window()
        {
            using (var form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            using (var uc = new FemUC { Dock = DockStyle.Fill })
            {
                form.Controls.Add(uc);
                form.Show();
                // The host's start (on the slab), then the element, shown past its quick input.
                uc.Palette_UserControl_Load(false);
                uc.Select(45);
                // Hung in front without UK, as the host hands it back.
                uc.SetBruestungAllPGData(3, 200, 1000, 200, 800, 0.3, 1, 40, 40, 1);
                uc.DLG_Ctrl.ItemIndex = 1;

                Assert.Equal("Bruestung_OU", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                Assert.Equal("Eigenschaften", uc.DLG_Ctrl.PG_Tab_Control.TitleLabel.TitleBoxName);
                Assert.Equal(330, uc.DLG_Ctrl.Width);
                form.ClientSize = new System.Drawing.Size(500, 700);
                Assert.Equal(500, uc.DLG_Ctrl.Width);
            }
        }

        [Fact]
        public void A_column_s_form_and_bearing_show_the_string_table_s_texts_and_a_picked_text_comes_back_as_its_value()
        {
            using (var form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            using (var uc = new FemUC { Dock = DockStyle.Fill })
            {
                form.Controls.Add(uc);
                form.Show();
                uc.Palette_UserControl_Load(false);
                uc.Select(43);
                uc.DLG_Ctrl.ItemIndex = 1;
                uc.SetStuetzeAllPGData((int)NA_FP_Stuetze_Form_Enum.Hohl_Kreis, 300, 300, 0, 0, 0, 1, false, (int)NA_FP_Lagerb_Count_Enum.Starr, -1, 1, -1, 1, -1);
                // The form handed in while its element is shown (as at a later start) is drawn.
                Assert.Equal("Stuetze_HK", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);

                GridItem row = Row(uc, "Stuetze_Form");
                Assert.Equal("Hohlkreis", Shown(row, row.Value));
                Assert.Equal(new[] { "Hohlkreis", "Hohlrechteck", "Kreis", "Rechteck" },
                    row.PropertyDescriptor.Converter.GetStandardValues((ITypeDescriptorContext)row).Cast<object>().Select(v => Shown(row, v)).OrderBy(t => t));
                row = Row(uc, "Zricht_Count");
                Assert.Equal("starr", Shown(row, row.Value));

                // A pick from the list, as Mono's grid hands the picked text to the row (GridEntry.SetValue).
                Pick("Stuetze_Form", "Hohlrechteck");
                Assert.Equal(NA_FP_Stuetze_Form_Enum.Hohl_Rechteck, ((Stuetze_Data)uc.DataClass).Abmessungen[0].Stuetze_Form);
                Assert.Equal("Stuetze_HR", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                Assert.NotNull(Row(uc, "Bi"));
                Pick("Stuetze_Form", "Rechteck");
                Assert.Equal(NA_FP_Stuetze_Form_Enum.Rechteck, ((Stuetze_Data)uc.DataClass).Abmessungen[0].Stuetze_Form);
                Assert.Equal("Stuetze_R", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                Assert.Null(Row(uc, "Bi"));

                string Shown(GridItem shown, object value) => shown.PropertyDescriptor.Converter.ConvertToString((ITypeDescriptorContext)shown, value);
                void Pick(string name, string text)
                {
                    GridItem picked = Row(uc, name);
                    picked.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(picked, new object[] { text, null });
                }
            }
        }

        [Fact]
        public void A_bar_steel_reinforcement_handed_back_by_the_host_reads_back_with_its_layer_s_text()
        {
            using (var uc = new FemUC())
            {
                uc.Select(49);
                int lage = 0, art = 0, matten = 0;
                double winkel = 0, du1 = 0, du2 = 0, as1 = 0, as2 = 0;
                string strLage = null, strMatte = null;

                // Stabstahl with mat 0, as GetBewehrungAllPGData gives it after the pick.
                Assert.Equal(0, uc.SetBewehrungAllPGData(0, 0, 30, 35, 1, 0, 2.5, 2.5));
                uc.GetBewehrungAllPGData(ref lage, ref winkel, ref du1, ref du2, ref art, ref matten, ref as1, ref as2, ref strLage, ref strMatte);
                Assert.Equal(1, art);
                Assert.Equal("unten", strLage);

                uc.SetBewehrungAllPGData(1, 0, 30, 35, 0, 2, 2.57, 2.57);
                uc.GetBewehrungAllPGData(ref lage, ref winkel, ref du1, ref du2, ref art, ref matten, ref as1, ref as2, ref strLage, ref strMatte);
                Assert.Equal(new object[] { 0, 2, "Q257A", "oben" }, new object[] { art, matten, strMatte, strLage });

                // An R mat keeps its own number, the last one too.
                foreach (int r in new[] { 7, 10 })
                {
                    uc.SetBewehrungAllPGData(1, 0, 30, 35, 0, r, 0, 0);
                    uc.GetBewehrungAllPGData(ref lage, ref winkel, ref du1, ref du2, ref art, ref matten, ref as1, ref as2, ref strLage, ref strMatte);
                    Assert.Equal(new object[] { r, r == 7 ? "R257A" : "R513A" }, new object[] { matten, strMatte });
                }
            }
        }

        [Fact]
        public void The_host_materials_handed_in_at_each_start_are_listed_once()
        {
            string last = Palette_UserControl.GetStaticLastStateFileName(new Allgemein_Data());
            try
            {
                for (int start = 0; start < 3; start++)
                    using (var uc = new FemUC())
                    {
                        uc.DeleteMaterialList();
                        uc.AddMaterialDataToList(2, "Mauerwerk", (int)NA_FP_Material_Type_Enum.Mauerwerk, 0, 0, false, false, 0, 0, 0,
                            0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
                        uc.Closing();
                    }
                Assert.Equal("Mauerwerk", ((Dormebex.NemAll_FemPlatte.Console)Assert.Single(CommonData.Material_Collection.Collection)).Name);
            }
            finally
            {
                File.Delete(last);
            }
        }

        [Fact]
        public void Rows_put_in_the_quick_input_by_the_grid_s_right_click_menu_are_edited_there_for_the_host_and_kept()
        {
            string quickInput = new Platte_Data().InitNQIFileName();
            File.Delete(quickInput);
            try
            {
                using (var form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
                using (var uc = new FemUC { Dock = DockStyle.Fill })
                {
                    form.Controls.Add(uc);
                    form.Show();
                    uc.Select(41);
                    uc.DLG_Ctrl.ItemIndex = 1;
                    Assert.Equal(new[] { "Zur Schnelleingabe hinzufügen", "Zur Schnelleingabe wechseln", "-", "✓ Aktive Grafik", "✓ Beschreibung" },
                        GridMenus.RightClick(Grid(uc), Row(uc, "Dicke"), "Zur Schnelleingabe hinzufügen"));
                    GridMenus.RightClick(Grid(uc), Row(uc, "Rand_Oben_X"), "Zur Schnelleingabe hinzufügen");
                    GridMenus.RightClick(Grid(uc), Row(uc, "Dicke"), "Zur Schnelleingabe wechseln");

                    Assert.Equal(new[] { "Dicke 0.200", "Rand Oben X 0.030" }, new[] { "Dicke", "Rand_Oben_X" }.Select(n => Row(uc, n).Label + " " + Row(uc, n).PropertyDescriptor.Converter.ConvertToString((ITypeDescriptorContext)Row(uc, n), Row(uc, n).Value)));
                    // Typed in the quick input, as Mono's grid hands the text to the row (GridEntry.SetValue).
                    GridItem dicke = Row(uc, "Dicke");
                    dicke.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(dicke, new object[] { "0.25", null });
                    string name = null, platte = null, beton = null;
                    int geschoss = 0, mat = 0;
                    double hoehe = 0, oberkante = 0, d = 0, ox = 0, ux = 0, oy = 0, uy = 0, g1 = 0, p1 = 0, faktor = 0, ziffer = 0;
                    bool boden = false, zugfeder = false;
                    uc.GetPlatteAllPGData(ref name, ref geschoss, ref hoehe, ref oberkante, ref d, ref ox, ref ux, ref oy, ref uy, ref g1, ref p1, ref mat, ref boden, ref faktor, ref ziffer, ref zugfeder, ref platte, ref beton);
                    Assert.Equal(250.0, d);
                }
                // The next start: the rows are there again; one removed, back to the normal input.
                using (var form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
                using (var uc = new FemUC { Dock = DockStyle.Fill })
                {
                    form.Controls.Add(uc);
                    form.Show();
                    uc.Select(41);
                    uc.DLG_Ctrl.ItemIndex = 1;
                    GridMenus.RightClick(Grid(uc), Row(uc, "Dicke"), "Zur Schnelleingabe wechseln");
                    Assert.NotNull(Row(uc, "Dicke"));
                    Assert.Equal(new[] { "Aus der Schnelleingabe entfernen", "Zur normalen Eingabe wechseln", "-", "✓ Aktive Grafik", "✓ Beschreibung" },
                        GridMenus.RightClick(Grid(uc), Row(uc, "Rand_Oben_X"), "Aus der Schnelleingabe entfernen"));
                    Assert.Null(Row(uc, "Rand_Oben_X"));
                    GridMenus.RightClick(Grid(uc), Row(uc, "Dicke"), "Zur normalen Eingabe wechseln");
                    Assert.NotNull(Row(uc, "Rand_Oben_X"));
                    Assert.Equal("Eigenschaften", uc.DLG_Ctrl.PG_Tab_Control.TitleLabel.TitleBoxName);
                }
            }
            finally
            {
                File.Delete(quickInput);
            }
        }

        [Fact]
        public void Each_element_starts_with_the_help_pane_and_the_graphic_as_left_at_its_last_close()
        {
            string kept = Dormebex.Interfaces.NemAll_Reg.NSYST_GetResRegBaseStr() + @"\NET_Palette\FemPlatte";
            Registry.CurrentUser.DeleteSubKeyTree(kept, false);
            try
            {
                // The reinforcement left without its help pane, the column without its graphic.
                Start(49, uc => GridMenus.RightClick(Grid(uc), Grid(uc).SelectedGridItem, "Beschreibung"));
                Start(43, uc => GridMenus.RightClick(Grid(uc), Grid(uc).SelectedGridItem, "Aktive Grafik"));
                Start(49, uc => Assert.Equal(new[] { false, true }, new[] { Grid(uc).HelpVisible, uc.DLG_Ctrl.GrafikVisible }));
                Start(43, uc => Assert.Equal(new[] { true, false }, new[] { Grid(uc).HelpVisible, uc.DLG_Ctrl.GrafikVisible }));
            }
            finally
            {
                Registry.CurrentUser.DeleteSubKeyTree(kept, false);
            }

            // As 012's view: the element handed in, then the palette's start (the layout kept under the element's key),
            // the element shown past its quick input; closed as the view closes it.
            void Start(int code, Action<FemUC> use)
            {
                using (var form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
                using (var uc = new FemUC { Dock = DockStyle.Fill })
                {
                    form.Controls.Add(uc);
                    form.Show();
                    uc.Select(code);
                    uc.Palette_UserControl_Load(false);
                    uc.Select(code);
                    uc.DLG_Ctrl.ItemIndex = 1;
                    use(uc);
                    uc.Palette_UserControl_Close();
                }
            }
        }

        static NemPG_PropertyGrid Grid(FemUC uc) => uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;

        /// <summary>The row of the property named, on the page shown.</summary>
        static GridItem Row(FemUC uc, string name)
        {
            GridItem root = Grid(uc).SelectedGridItem;
            while (root.Parent != null)
                root = root.Parent;
            return Find(root, name);
        }

        static GridItem Find(GridItem parent, string name)
        {
            foreach (GridItem item in parent.GridItems)
            {
                GridItem found = item.PropertyDescriptor != null && item.PropertyDescriptor.Name == name ? item : Find(item, name);
                if (found != null)
                    return found;
            }
            return null;
        }

        [Fact]
        public void A_favourite_of_the_mesh_loads_its_values_over_the_last_state()
        {
            string favorit = (Path.GetTempPath() + "FemNetz_" + Guid.NewGuid().ToString("N") + ".femplt_net").Replace('/', '\\');
            string last = Palette_UserControl.GetStaticLastStateFileName(new FENetz_Data());
            try
            {
                // Saved as a favourite at 400, closed at 600.
                using (var uc = new FemUC())
                {
                    uc.Select(12);
                    ((FENetz_Data)uc.DataClass).Allgemein.Durch = 400;
                    Favorit_ReadWrite.FavoritFileWrite(uc.DataClass, favorit);
                    ((FENetz_Data)uc.DataClass).Allgemein.Durch = 600;
                    uc.Write_LastState();
                }
                // Started again on the last state, the favourite chosen in the favourites list.
                using (var uc = new FemUC())
                {
                    uc.Select(12);
                    ComboBox favorits = uc.ComboFavoritsNames;
                    ToolTip tip = new ToolTip();
                    Favorit_ReadWrite.AddFavoritFileToCombo(ref uc.favorit_files, ref favorits, ref tip, favorit, false);
                    favorits.SelectedIndex = uc.favorit_files.IndexOf(favorit);

                    double durch = 0, mindest = 0;
                    int art = 0, erg = 0;
                    bool schub = false;
                    uc.GetNetzAllPGData(ref durch, ref mindest, ref art, ref erg, ref schub);
                    Assert.Equal(400.0, durch);
                    Assert.Same(uc.DataClass, uc.DLG_Ctrl.DataClass);
                }
            }
            finally
            {
                File.Delete(favorit);
                File.Delete(last);
            }
        }
    }
}
