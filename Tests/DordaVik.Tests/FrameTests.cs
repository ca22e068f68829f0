using System;
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;
using Microsoft.Win32;
using Xunit;

namespace DordaVik.Tests
{
    public class FrameTests : IDisposable
    {
        const string RegEnd = "DordaVikTests\\Wand";

        /// <summary>A dialog as the libraries derive it from BaseFormDlg; it keeps what OK hands over.</summary>
        class WandDlg : BaseFormDlg
        {
            public AllDataBaseClass Taken;
            public WandDlg(AllDataBaseClass data) : base(RegEnd, "", "") { m_Data = data; }
            public BaseDLG_Ctrl Frame { get { return baseDLG_Ctrl1; } }
            protected override void DialogDataUbernehmen_OK_ButtonSelected(AllDataBaseClass _adc) { Taken = _adc; base.DialogDataUbernehmen_OK_ButtonSelected(_adc); }
        }

        static FrameTests() { mallpl.InitialiseWithoutDormerio(); }

        public void Dispose()
        {
            Registry.CurrentUser.DeleteSubKeyTree(NemAll_Reg.NSYST_GetResRegBaseStr() + "\\DordaVikTests", false);
        }

        static WandDlg Open(AllDataBaseClass data)
        {
            BaseFormDlg.SetDormerioRect(0, 400, 0, 600);
            WandDlg dlg = new WandDlg(data);
            dlg.Show();
            Application.DoEvents();
            return dlg;
        }

        static Button FindButton(Control parent, string name)
        {
            Control[] found = parent.Controls.Find(name, true);
            return (Button)found[0];
        }

        static void SelectRow(System.Windows.Forms.PropertyGrid grid, string label)
        {
            GridItem root = grid.SelectedGridItem;
            while (root.Parent != null)
                root = root.Parent;
            FindRow(root, label).Select();
        }

        static GridItem FindRow(GridItem item, string label)
        {
            if (item.Label == label)
                return item;
            foreach (GridItem child in item.GridItems)
            {
                GridItem found = FindRow(child, label);
                if (found != null)
                    return found;
            }
            return null;
        }

        [Fact]
        public void OkHandsTheEditedDataClassBack()
        {
            WandDaten data = new WandDaten();
            WandDlg dlg = Open(data);
            // The grid edits the settings object the frame put in it.
            System.Windows.Forms.PropertyGrid grid = dlg.Frame.PGTab_Panel.SelectedPGCtrl().PropGrid;
            Assert.Same(data.Masse, grid.SelectedObject);
            TypeDescriptor.GetProperties(grid.SelectedObject)["Breite"].SetValue(grid.SelectedObject, 2500.0);
            // The name, a text of the graphic, is left while it is empty.
            data.Masse.Name = null;
            grid.Refresh();
            SelectRow(grid, "Name");
            SelectRow(grid, "Breite");

            FindButton(dlg.Frame, "btnOK").PerformClick();

            Assert.Equal(DialogResult.OK, dlg.DialogResult);
            Assert.Same(data, dlg.Taken);
            Assert.Equal(2500.0, ((WandDaten)dlg.m_Data).Masse.Breite);
            Assert.Null(((WandDaten)dlg.m_Data).Masse.Name);
        }

        [Fact]
        public void CancelHandsNothingBack()
        {
            WandDlg dlg = Open(new WandDaten());
            dlg.Frame.CancelButton.PerformClick();
            Assert.Equal(DialogResult.Cancel, dlg.DialogResult);
            Assert.Null(dlg.Taken);
        }

        [Fact]
        public void AGridDroppedWhileEditingNoLongerActsOnAPress()
        {
            WandDlg dlg = Open(new WandDaten());
            BasePG_Ctrl dropped = dlg.Frame.PGTab_Panel.SelectedPGCtrl();
            Dormebex.UserControl.NemPropertyPage.NemPG_PropertyGrid grid = dropped.PropGrid;
            grid.GridViewEdit.Focus();
            // The program shows the entry anew while the edit box has the focus: the frame drops this grid.
            dlg.Frame.ItemIndex = 0;
            Assert.True(dropped.IsDisposed);
            Message press = Message.Create(dlg.Handle, 0x201, IntPtr.Zero, IntPtr.Zero);

            Assert.False(Application.FilterMessage(ref press));
            dlg.Close();
        }

        [Fact]
        public void TabPagesShownAnewAreDisposedButNotThePalettesToolbar()
        {
            WandDlg dlg = Open(new WandSeiten());
            ToolBar tools = new ToolBar();
            dlg.Frame.AddToolbarInAllPGTabs(tools, true);
            TabPage page = dlg.Frame.PGTab_Panel.Tab_Control().TabPages[0];
            BasePG_Ctrl dropped = dlg.Frame.PGTab_Panel.SelectedPGCtrl();
            Assert.Same(dropped.TableLPanel, tools.Parent);

            dlg.Frame.ItemIndex = 0;

            Assert.True(page.IsDisposed);
            Assert.True(dropped.IsDisposed);
            Assert.Equal(2, dlg.Frame.PGTab_Panel.Tab_Control().TabPages.Count);
            Assert.False(tools.IsDisposed);
            Assert.Same(dlg.Frame.PGTab_Panel.SelectedPGCtrl().TableLPanel, tools.Parent);
            dlg.Close();
        }

        [Fact]
        public void TheTreeMovesToTheFirstEntryWhenNoneIsSelected()
        {
            BaseTree_Ctrl tree = new BaseTree_Ctrl();
            tree.AddItem("Ansicht");
            tree.AddItem("Schnitt");

            Assert.True(tree.SelectNextItem());
            Assert.Equal(0, tree.SelectedItem());
            Assert.True(tree.SelectNextItem());
            Assert.Equal(1, tree.SelectedItem());
        }

        [Fact]
        public void ClosingKeepsTheSelectedEntryForTheNextOpening()
        {
            WandDlg dlg = Open(new WandDaten());
            dlg.Frame.SelectedTabItemIndex = 0;
            dlg.Close();
            RegistryKey key = Registry.CurrentUser.OpenSubKey(NemAll_Reg.NSYST_GetResRegBaseStr() + "\\" + RegEnd);
            Assert.NotNull(key);
            Assert.Equal(0, (int)key.GetValue("BaseDLG_SelectedItem"));
            Assert.Equal(600, (int)key.GetValue("Height"));
        }
    }
}
