using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Dormebex.Modelierer;
using Dormebex.Modelierer.Converters;
using Dormebex.Modelierer.PG_Data;
using Dormebex.Stuetzenkopf;
using Xunit;

namespace Modelierer.Tests
{
    /// <summary>038 as the host's view shows it: the column head shown is the one held, its dialog and the corbels' editor; the modification mode with its graphic.</summary>
    public class HostViewTests
    {
        public HostViewTests()
        {
            Dormebex.Interfaces.mallpl.InitialiseWithoutDormerio();
        }

        [Fact]
        public void The_column_head_shown_in_the_grid_is_the_head_held()
        {
            ColumnBauteil column = (ColumnBauteil)new Bauteil_Data("ID_RectangleColumn").PagesInput.BauteilInput;
            PropertyDescriptor pd = TypeDescriptor.GetProperties(column)["Stuetzenkopf"];
            Assert.Equal("Kein Stützenkopf", pd.Converter.ConvertToString(column.Stuetzenkopf));

            column.Stuetzenkopf.Stuetzenkopf_adbc.Kopf = new Kopf_1 { Position = Positions.Right };

            Assert.Equal("Stützenkopf Form 1 Rechts", pd.Converter.ConvertToString(column.Stuetzenkopf));
            Assert.Equal(column.Stuetzenkopf.ToString(), pd.Converter.ConvertToString(column.Stuetzenkopf));
        }

        [Fact]
        public void The_column_head_is_chosen_in_its_list_and_taken_with_OK()
        {
            ColumnBauteil column = (ColumnBauteil)new Bauteil_Data("ID_RectangleColumn").PagesInput.BauteilInput;
            PropertyDescriptor pd = TypeDescriptor.GetProperties(column)["Stuetzenkopf"];
            // The user, once the grid's editor has shown the dialog: the third head in the list, then OK.
            EventHandler user = null;
            user = (s, e) =>
            {
                Stuetzenkopf_UC dlg = Application.OpenForms.OfType<Stuetzenkopf_UC>().FirstOrDefault(f => f.Initialized);
                if (dlg == null) return;
                Application.Idle -= user;
                dlg.Controls.OfType<Stuetzenkopf_SelectionUC>().Single().lstViewItems.Items[2].Selected = true;
                ((Button)dlg.BaseDLG_Ctrl1.Controls.Find("btnOK", true)[0]).PerformClick();
            };
            Application.Idle += user;

            object chosen = ((UITypeEditor)pd.GetEditor(typeof(UITypeEditor))).EditValue(null, null, column.Stuetzenkopf);

            Assert.Equal("Stützenkopf Form 2 Vorne", pd.Converter.ConvertToString(chosen));
        }

        [Fact]
        public void The_column_head_dialog_shows_the_held_head_with_its_values_and_picture()
        {
            ColumnBauteil column = (ColumnBauteil)new Bauteil_Data("ID_RectangleColumn").PagesInput.BauteilInput;
            column.Stuetzenkopf.Stuetzenkopf_adbc.Kopf = new Kopf_2 { Height = 700 };
            object shown = null;
            string picture = null;
            EventHandler user = null;
            user = (s, e) =>
            {
                Stuetzenkopf_UC dlg = Application.OpenForms.OfType<Stuetzenkopf_UC>().FirstOrDefault(f => f.Initialized);
                if (dlg == null) return;
                Application.Idle -= user;
                shown = dlg.BaseDLG_Ctrl1.PGTab_Panel.SelectedPGCtrl()?.PropGrid.SelectedObject;
                picture = dlg.BaseDLG_Ctrl1.ActiveGraphicControl.AktiveName;
                ((Button)dlg.BaseDLG_Ctrl1.Controls.Find("btnCancel", true)[0]).PerformClick();
            };
            Application.Idle += user;

            new Editor_Stuetzenkopf().EditValue(null, null, column.Stuetzenkopf);

            Assert.Equal(700.0, Assert.IsType<Kopf_2>(shown).Height);
            Assert.Equal("STUETZENKOPF_2", picture);
        }

        [Fact]
        public void A_corbel_is_added_in_the_collection_editor_and_taken_with_OK()
        {
            ColumnBauteil column = (ColumnBauteil)new Bauteil_Data("ID_RectangleColumn").PagesInput.BauteilInput;
            PropertyDescriptor pd = TypeDescriptor.GetProperties(column)["Konsole"];
            // The user, once the grid's editor has shown the dialog: "+" (a new corbel), then OK.
            EventHandler user = null;
            user = (s, e) =>
            {
                Form dlg = Application.OpenForms.OfType<Dormebex.Collection.Collection_UC>().FirstOrDefault(f => f.Visible);
                if (dlg == null) return;
                Application.Idle -= user;
                ((Button)dlg.Controls.Find("buttonAdd", true)[0]).PerformClick();
                ((Button)dlg.Controls.Find("btnOK", true)[0]).PerformClick();
            };
            Application.Idle += user;

            pd.SetValue(column, ((UITypeEditor)pd.GetEditor(typeof(UITypeEditor))).EditValue(null, null, column.Konsole));

            Assert.Equal("Konsole 0.500x0.200 Vorne", Assert.Single(column.Konsole.collection).ToString());
        }

        [Fact]
        public void A_corbel_side_is_chosen_in_its_drop_down()
        {
            Dormebex.Konsole.Console corbel = new Dormebex.Konsole.Console();
            PropertyDescriptor pd = TypeDescriptor.GetProperties(corbel)["Position"];

            object chosen = ((UITypeEditor)pd.GetEditor(typeof(UITypeEditor))).EditValue(null, new GridDropDown(), corbel.Position);

            Assert.Equal(Positions.Right, chosen);
        }

        /// <summary>The grid's drop-down, where the user activates the second row (Rechts).</summary>
        class GridDropDown : IServiceProvider, IWindowsFormsEditorService
        {
            public object GetService(Type serviceType) { return this; }
            public void CloseDropDown() { }
            public DialogResult ShowDialog(Form dialog) { return DialogResult.None; }
            public void DropDownControl(Control control)
            {
                using (Form drop = new Form { Controls = { control } })
                {
                    drop.Show();
                    ListView list = ((PositionCtrl)control).ListView;
                    list.Items[1].Selected = true;
                    typeof(ListView).GetMethod("OnItemActivate", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(list, new object[] { EventArgs.Empty });
                }
            }
        }

        [Fact]
        public void The_modification_mode_set_by_the_host_shows_the_part_and_its_drawing()
        {
            for (DirectoryInfo d = new DirectoryInfo(Path.GetDirectoryName(typeof(HostViewTests).Assembly.Location)); d != null; d = d.Parent)
                if (Directory.Exists(Path.Combine(d.FullName, "data", "ETC", "Config.Net")))
                {
                    Environment.CurrentDirectory = Path.Combine(d.FullName, "data", "ETC");
                    break;
                }
            using (var uc = new NPModeliererUC())
            {
                uc.ModifySelectedListItem = "ID_Girder1";

                Assert.IsType<GirderBauteil>(((Bauteil_Data)uc.DataClass).PagesInput.BauteilInput);
                Assert.Equal("Pic:1", uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
            }
        }

        /// <summary>The palette shown in the form on the rectangular column, as the host's view opens it.</summary>
        static NPModeliererUC ColumnShownIn(Form form)
        {
            var uc = new NPModeliererUC { Dock = DockStyle.Fill };
            form.Controls.Add(uc);
            form.Show();
            uc.SelectedListItem = "ID_RectangleColumn";
            return uc;
        }

        [Fact]
        public void A_refused_width_after_the_lock_box_page_was_shown_gives_one_message_and_keeps_the_width()
        {
            using (Form form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            {
                NPModeliererUC uc = ColumnShownIn(form);
                uc.DLG_Ctrl.ItemIndex = 1;
                uc.DLG_Ctrl.SelectedTabItemIndex = 3;
                uc.DLG_Ctrl.SelectedTabItemIndex = 0;
                Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid grid = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;
                ColumnBauteil column = (ColumnBauteil)((Bauteil_Data)uc.DataClass).PagesInput.BauteilInput;
                double width = column.B;
                // "abc" typed into Breite and Return, as Mono's message loop hands the key to the grid's filter;
                // the message box disables the form, and with it the lock-box page's grid.
                grid.GetGridEntryCollection().Cast<GridItem>().First(i => i.Label == "Breite").Select();

                Assert.Equal(new[] { "Die Eingabe hat kein gültiges Zahlenformat." }, MessageBoxes.AnsweredOnReturn(grid, "abc"));
                Assert.Equal(width, column.B);
            }
        }

        [Fact]
        public void Heights_relative_to_the_part_become_fixed_heights_at_the_top_and_the_bottom()
        {
            using (Form form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            {
                NPModeliererUC uc = ColumnShownIn(form);
                BauteilBase part = ((Bauteil_Data)uc.DataClass).PagesInput.BauteilInput;
                var height = new Dormebex.SyvoLix.PG_Data.Hoehenbezug_Data { Ober_Typ = Dormebex.SyvoLix.Converters.Ober_Typs.OberBauteil, Unter_Typ = Dormebex.SyvoLix.Converters.Unter_Typs.UnterBauteil };
                // The user takes the height dialog with OK.
                EventHandler user = null;
                user = (s, e) =>
                {
                    Dormebex.SyvoLix.Forms.Hoehenbezug_UC dlg = Application.OpenForms.OfType<Dormebex.SyvoLix.Forms.Hoehenbezug_UC>().FirstOrDefault(f => f.Visible);
                    if (dlg == null) return;
                    Application.Idle -= user;
                    dlg.DialogResult = DialogResult.OK;
                };
                Application.Idle += user;

                uc.StartHoehenbezug_UC(height, 100, 3100);

                Assert.Equal(Dormebex.SyvoLix.Converters.Ober_Typs.Eingabe, part.Hoehenbezug.Ober_Typ);
                Assert.Equal(3100, part.Hoehenbezug.Ober_Kote);
                Assert.Equal(Dormebex.SyvoLix.Converters.Unter_Typs.Eingabe, part.Hoehenbezug.Unter_Typ);
                Assert.Equal(100, part.Hoehenbezug.Unter_Kote);
            }
        }

        [Fact]
        public void The_function_toolbar_stays_on_the_page_with_the_lock_boxes()
        {
            using (Form form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            {
                NPModeliererUC uc = ColumnShownIn(form);
                // The part's pages (the entry after the quick input); their added attributes: a grid
                // whose rows have lock boxes (AlowChangeReadOnly).
                uc.DLG_Ctrl.ItemIndex = 1;
                uc.DLG_Ctrl.SelectedTabItemIndex = 3;
                Dormebex.DordaVik.UserControls.BasePG_Ctrl pg = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl();

                Assert.True(pg.AlowChangeReadOnly);
                Assert.Same(pg, pg.TableLPanel.Parent);
                Assert.Same(pg.TableLPanel, uc.ToolBarFunctionsControl.Parent);
                Assert.True(pg.TableLPanel.Visible);
            }
        }

        [Fact]
        public void Each_extra_attribute_has_its_own_row_and_lock_box()
        {
            using (Form form = new Form { ClientSize = new System.Drawing.Size(330, 700) })
            {
                NPModeliererUC uc = ColumnShownIn(form);
                // The host hands the part's extra attributes in: one valid, one not.
                FTWZusatzAttribute_Data attributes = ((Bauteil_Data)uc.DataClass).PagesInput.ZusatzAttrInput;
                attributes.InitializeFTWZusatzAttributeArray(2);
                attributes.SetAttribute(0, new FTWZusatzAttribute(501, "Hersteller", "Werk Nord", true));
                attributes.SetAttribute(1, new FTWZusatzAttribute(502, "Prüfzeichen", "Z-15", false));
                uc.DLG_Ctrl.ItemIndex = 1;
                uc.DLG_Ctrl.SelectedTabItemIndex = 3;
                Dormebex.DordaVik.UserControls.BasePG_Ctrl pg = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl();

                Assert.Equal(new object[] { "Werk Nord", "Z-15" }, pg.PropGrid.GetGridEntryCollection().Cast<GridItem>().Select(g => g.Value));
                // The lock boxes (the function buttons carry their number as tag).
                CheckBox[] boxes = pg.Controls.OfType<CheckBox>().Where(b => b.Tag is string).OrderBy(b => b.Top).ToArray();
                Assert.Equal(new[] { true, false }, boxes.Select(b => b.Checked));
                Assert.True(boxes[0].Top < boxes[1].Top);
                boxes[1].CheckState = CheckState.Checked;
                Assert.True(attributes.GetAttribute(1).Attribut_Valid);
            }
        }
    }
}
