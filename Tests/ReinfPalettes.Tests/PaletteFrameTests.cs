using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Dormebex.NP_FFBew2000;
using Dormebex.UserControl.NemPropertyPage;
using Xunit;

namespace ReinfPalettes.Tests
{
    /// <summary>The bending-shape palette in its frame, with a value typed into its grid.</summary>
    public class PaletteFrameTests
    {
        public PaletteFrameTests() { HostData.Init(); }

        /// <summary>The palette for the list item the host chose, as the host's view creates it.</summary>
        class Palette : NP_FFBew2000_UC
        {
            public Palette(string item) { m_selectedListItem = item; SetActualSelectedItemToUC(); }
        }

        /// <summary>What Mono's grid does with the text typed into a row (PropertyGridView.TrySetEntry); the error it would show.</summary>
        static string Type(GridItem row, string text)
        {
            object[] args = { text, null };
            row.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(row, args);
            return (string)args[1];
        }

        /// <summary>
        /// A key (Enter, Tab) pressed in the grid's edit box, as Mono's message loop hands the key on (the
        /// application's message filters, then the control); the texts of the message boxes shown, each answered.
        /// </summary>
        static List<string> Press(Control edit, Keys pressed)
        {
            return MessageBoxes.AnsweredDuring(() =>
            {
                Message key = Message.Create(edit.Handle, 0x100, (IntPtr)pressed, IntPtr.Zero);
                if (!Application.FilterMessage(ref key))
                    edit.PreProcessMessage(ref key);
            });
        }

        /// <summary>A key let go in the grid's edit box, as Mono's message loop hands it to the box; the texts of the message boxes shown.</summary>
        static List<string> Release(Control edit, Keys released)
        {
            return MessageBoxes.AnsweredDuring(() => typeof(Control).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(edit, new object[] { Message.Create(edit.Handle, 0x101, (IntPtr)released, IntPtr.Zero) }));
        }

        static GridItem Root(NP_FFBew2000_UC uc)
        {
            GridItem root = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid.SelectedGridItem;
            while (root.Parent != null)
                root = root.Parent;
            return root;
        }

        static GridItem Row(GridItem parent, string name)
        {
            foreach (GridItem item in parent.GridItems)
            {
                if (item.PropertyDescriptor != null && item.PropertyDescriptor.Name == name)
                    return item;
                GridItem found = Row(item, name);
                if (found != null)
                    return found;
            }
            return null;
        }

        [Fact]
        public void AnEditAsksTheHostOnceForTheGraphic()
        {
            Palette uc = new Palette("Stabform_Form1") { Dock = DockStyle.Fill };
            using (Form form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                uc.DLG_Ctrl.ItemIndex = 1;
                Application.DoEvents();
                // As the host's view (028) joins it: it writes all active values into the graphic.
                int asked = 0;
                uc.DLG_Ctrl.UpdateAllActiveElementInGraphic_DlgData += (s, e) => { if (++asked == 1) uc.DLG_Ctrl.InitAllActiveValueInGraphic(); };
                Type(Row(Root(uc), "Durchmesser"), "16");

                Assert.Equal(16.0, ((PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].Durchmesser);
                Assert.Equal(1, asked);
            }
        }

        [Fact]
        public void AHookLengthBelowTheNormsMinimumIsRefused()
        {
            Palette uc = new Palette("Stabform_Form5") { Dock = DockStyle.Fill };
            using (Form form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                // The item as the host hands it in, once the palette's Load has read the free form's name.
                uc.SelectedListItem = "Stabform_Form5";
                uc.DLG_Ctrl.ItemIndex = 1;
                Application.DoEvents();
                PG_BewFreieForm_Data free = (PG_BewFreieForm_Data)((PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0];

                Assert.Null(Type(Row(Root(uc), "HakenLaengeAnf"), "0.2"));
                Assert.Equal(200.0, free.HakenLaengeAnf);
                // ds 12, 90 degrees: the host's MinHookLength gives 168 mm. Typed into the row's edit box
                // and Enter pressed, the refusal shows the code's own message, and the value is kept.
                NemPG_PropertyGrid grid = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;
                Row(Root(uc), "HakenLaengeAnf").Select();
                grid.GridViewEdit.Focus();
                grid.GridViewEdit.Text = "0.1";
                Assert.Equal(new[] { "Bitte einen Wert zwischen 0.16800 und 10.00000 eingeben." }, Press(grid.GridViewEdit, Keys.Return));
                Assert.Equal(200.0, free.HakenLaengeAnf);
            }
        }

        /// <summary>The palette on the first bending shape in the form, its mark-number row's edit box focused for typing.</summary>
        static NemPG_PropertyGrid MarkNumberRow(Form form, out PG_BewExpForm_Data bar)
        {
            Palette uc = new Palette("Stabform_Form1") { Dock = DockStyle.Fill };
            form.Controls.Add(uc);
            form.Show();
            uc.DLG_Ctrl.ItemIndex = 1;
            Application.DoEvents();
            bar = (PG_BewExpForm_Data)((PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0];
            Row(Root(uc), "Positionsnummer").Select();
            NemPG_PropertyGrid grid = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;
            grid.GridViewEdit.Focus();
            return grid;
        }

        [Fact]
        public void TabCommitsTheTypedTextOrShowsItsRefusal()
        {
            using (Form form = new Form())
            {
                PG_BewExpForm_Data bar;
                NemPG_PropertyGrid grid = MarkNumberRow(form, out bar);
                Control edit = grid.GridViewEdit;
                edit.Text = "x";
                Assert.StartsWith("x is not a valid value for Int32.", Assert.Single(Press(edit, Keys.Tab)));
                Assert.Equal(1, bar.Positionsnummer);
                edit.Text = "5";
                Assert.Empty(Press(edit, Keys.Tab));
                Assert.Equal(5, bar.Positionsnummer);
                // On from Stahlgüte, the last row of "Allgemein", over the category row "Geometrie" to its first row.
                Assert.Empty(Press(edit, Keys.Tab));
                Assert.Equal(GridItemType.Category, grid.SelectedGridItem.GridItemType);
                Assert.Empty(Release(edit, Keys.Return));
                Assert.Empty(Press(edit, Keys.Tab));
                Assert.Equal("Anfangsschenkel", grid.SelectedGridItem.PropertyDescriptor.Name);
            }
        }

        /// <summary>
        /// A pick from a row's drop-down list: its button clicked, an item taken from Mono's list with the mouse;
        /// or with the keys: Alt+Down in the edit box, Return in the list.
        /// </summary>
        static void Pick(NemPG_PropertyGrid grid, string item, bool keys = false)
        {
            grid.BeginInvoke((Action)(() =>
            {
                ListBox list = (ListBox)grid.PropertyGridView.GetType().GetField("dropdown_list", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(grid.PropertyGridView);
                list.SelectedItem = item;
                if (keys)
                    typeof(Control).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(list, new object[] { new KeyEventArgs(Keys.Return) });
                else
                    typeof(Control).GetMethod("OnMouseUp", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(list, new object[] { new MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0) });
            }));
            if (keys)
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grid.GridViewEdit, new object[] { new KeyEventArgs(Keys.Alt | Keys.Down) });
            else
                grid.GridViewEdit.Parent.Controls.OfType<Button>().First(b => b.Visible).PerformClick();
        }

        [Fact]
        public void AfterAPickFromTheListTheRowShowsItsButtonForTheNextPick()
        {
            using (Form form = new Form())
            {
                PG_BewExpForm_Data bar;
                NemPG_PropertyGrid grid = MarkNumberRow(form, out bar);
                // The mark-number row has no list: Alt+Down opens nothing and leaves the text typed, which Return takes.
                grid.GridViewEdit.Text = "5";
                typeof(Control).GetMethod("OnKeyDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(grid.GridViewEdit, new object[] { new KeyEventArgs(Keys.Alt | Keys.Down) });
                Assert.Equal("5", grid.GridViewEdit.Text);
                Press(grid.GridViewEdit, Keys.Return);
                Assert.Equal(5, bar.Positionsnummer);
                Row(grid.SelectedGridItem.Parent, "Durchmesser").Select();
                Pick(grid, "20", true);
                Assert.Equal(20.0, bar.Durchmesser);
                Assert.True(grid.IsPGButtonVisible());
                Pick(grid, "16");
                Assert.Equal(16.0, bar.Durchmesser);
                Assert.True(grid.IsPGButtonVisible());
                Pick(grid, "12", true);
                Assert.Equal(12.0, bar.Durchmesser);
            }
        }

        [Fact]
        public void AFormPickedInItsRowSwitchesTheFormAndBack()
        {
            Palette uc = new Palette("Stabform_Form1") { Dock = DockStyle.Fill };
            using (Form form = new Form())
            {
                form.Controls.Add(uc);
                form.Show();
                // The item as the host hands it in, once the palette's Load has read each item's last form.
                uc.SelectedListItem = "Stabform_Form1";
                uc.DLG_Ctrl.ItemIndex = 1;
                Application.DoEvents();
                var handedOn = new List<object>();
                uc.SetBendingformToInputFunktion += (s, e) => handedOn.Add(s);
                // From the item's first form, the rectangle, to the overlap at the side and back; each pick rebuilds
                // the data class and the grid's rows.
                foreach (string[] pick in new[] { new[] { "ExpForm24e", "Übergreifungslänge", "Stabform_Form1_F07" }, new[] { "ExpForm13", "Anfangsschenkel", "Stabform_Form1_F01" } })
                {
                    Row(Root(uc), "FFBewehrung").Select();
                    Pick(uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid, pick[0]);
                    Assert.Equal(pick[0], ((PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].FFBewehrung);
                    Assert.Equal(pick[1], Row(Root(uc), "Anfangsschenkel").Label);
                    Assert.Equal(pick[2], uc.DLG_Ctrl.ActiveGraphicControl.AktiveName);
                }
                Assert.Equal(new object[] { "ExpForm24e", "ExpForm13" }, handedOn);
            }
        }

        [Fact]
        public void AnEditAfterAFormSwitchReachesTheHostOnce()
        {
            // The host stand-in's entry starts the palette and joins it as the host's view (028) does, in a domain
            // based in this folder, where the entry finds the host's data above it.
            AppDomain host = AppDomain.CreateDomain("host", null, new AppDomainSetup { ApplicationBase = System.IO.Path.GetDirectoryName(typeof(HostData).Assembly.Location) });
            host.DoCallBack(EditAfterAFormSwitchInTheHost);
            string handedOn = (string)host.GetData("handedOn");
            AppDomain.Unload(host);

            Assert.Equal(new[] { "ChangeValueInPG Betondeckung = 35", "ChangeValueInPG Betondeckung = 40" },
                handedOn.Split(new[] { Environment.NewLine }, StringSplitOptions.None).Where(l => l.StartsWith("ChangeValueInPG")));
        }

        /// <summary>The forms picked in the row, then the cover edited; what the host printed for the edits (its form closes at 30 s at the latest).</summary>
        static void EditAfterAFormSwitchInTheHost()
        {
            var printed = new System.IO.StringWriter();
            Console.SetOut(printed);
            EventHandler edit = null;
            edit = (s, e) =>
            {
                // Once the entry's start has handed every value on.
                if (!printed.ToString().Contains("ChangeValueInPG"))
                    return;
                Application.Idle -= edit;
                NP_FFBew2000_UC uc = Application.OpenForms[0].Controls.OfType<NP_FFBew2000_UC>().First();
                foreach (string form in new[] { "ExpForm24e", "ExpForm13" })
                {
                    Row(Root(uc), "FFBewehrung").Select();
                    Pick(uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid, form);
                }
                int before = printed.ToString().Length;
                // Two values, so that each differs from the one before (the grid sets no value equal to the row's).
                Type(Row(Root(uc), "Betondeckung"), "0.035");
                Type(Row(Root(uc), "Betondeckung"), "0.04");
                AppDomain.CurrentDomain.SetData("handedOn", printed.ToString().Substring(before));
                uc.FindForm().Close();
            };
            Application.Idle += edit;
            System.Type.GetType("DormerioHost.Entries, DormerioHost").GetMethod("FFBew2000").Invoke(null, new object[] { new[] { "Stabform_Form1", "", "30" } });
        }

        [Fact]
        public void TheOptionsButtonJoinedBeforeTheLoadIsOnAndAClickIsHandedOn()
        {
            using (Form form = new Form())
            {
                NP_FFBew2000_UC uc = new NP_FFBew2000_UC { Dock = DockStyle.Fill };
                int pushed = 0;
                // As 028's RegisterDialogEvents joins it, before the view's start loads the palette.
                uc.OptionenButtonPush += (s, e) => pushed++;
                form.Controls.Add(uc);
                form.Show();
                uc.Palette_UserControl_Load(false);
                ToolBarButton options = (ToolBarButton)typeof(Dormebex.DordaVik.UserControls.Palette_UserControl).GetField("tbbOptions", BindingFlags.Instance | BindingFlags.NonPublic).GetValue(uc);
                Assert.True(options.Enabled);
                // A press and release of the left button on it.
                MouseEventArgs at = new MouseEventArgs(MouseButtons.Left, 1, options.Rectangle.X + 4, options.Rectangle.Y + 4, 0);
                typeof(Control).GetMethod("OnMouseDown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(options.Parent, new object[] { at });
                typeof(Control).GetMethod("OnMouseUp", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(options.Parent, new object[] { at });
                Assert.Equal(1, pushed);
            }
        }

        [Fact]
        public void AfterAMarkNumberInUseTheNextOneTypedIsShownAndCommitted()
        {
            using (Form form = new Form())
            {
                PG_BewExpForm_Data bar;
                Control edit = MarkNumberRow(form, out bar).GridViewEdit;
                // As the host answers (028): mark number 2 is in use.
                bar.InfoIfMarkNumberExist_DlgData += (s, e) => e.MarkNumberExist = e.MarkNumber == 2;
                edit.Text = "2";
                Assert.Equal(new[] { "Diese Positionsnummer ist bereits vergeben." }, Press(edit, Keys.Return));
                Assert.True(edit.Visible && edit.Focused);
                edit.Text = "7";
                Press(edit, Keys.Return);
                Assert.Equal(7, bar.Positionsnummer);
            }
        }
    }
}
