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

        /// <summary>What Mono's grid does with the text typed into a row (PropertyGridView.TrySetEntry).</summary>
        static void Type(GridItem row, string text)
        {
            object[] args = { text, null };
            row.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(row, args);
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
                NemPG_PropertyGrid grid = uc.DLG_Ctrl.PGTab_Panel.SelectedPGCtrl().PropGrid;
                GridItem root = grid.SelectedGridItem;
                while (root.Parent != null)
                    root = root.Parent;

                Type(Row(root, "Durchmesser"), "16");

                Assert.Equal(16.0, ((PG_FFBew2000_Data)uc.DLG_Ctrl.DataClass).FFBew2000Tabs.Position[0].Durchmesser);
                Assert.Equal(1, asked);
            }
        }
    }
}
