extern alias SteelProfile;
extern alias WallPanel;
using System.Linq;
using System.Windows.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.FertigteileGUI.WallPanelGUI;
using Dormebex.Interfaces;
using Dormebex.UserControl.NemPropertyPage;
using DormerioSetup;
using Xunit;

public unsafe class WallPanelTests
{
    public WallPanelTests()
    {
        Setup.Run(Setup.DefaultDataRoot());
    }

    private static int Call(int dlgType, WallPanel::NmFtWallDesignAttributes* design, WallPanel::ELSATRA_HUELSEN_ABSTURZ_PARAM* huelsen, System.Action<WallPanelDLGNew> change, DialogResult result)
    {
        var p = new SteelProfile::NemGUIParameter { m_right = 1000, m_bottom = 700 };   // the host window's size: the dialogs keep theirs in the registry
        var answer = DialogDriver.Answer(change, result);
        int ret = WallPanel::Module1.CallWallPanelDlg(&p, dlgType, (int)ElementType.ELSATRA_FT_WALLPLATE, (int)FertigteilType.MT_Wandtafel, 0,
            design, null, null, null, null, null, null, null, huelsen, null);
        answer.Wait();
        return ret;
    }

    [Fact]
    public void Sleeve_distances_set_in_the_dialog_come_back_on_OK()
    {
        var huelsen = new WallPanel::ELSATRA_HUELSEN_ABSTURZ_PARAM { m_AbstandOben = 300, m_Abstand = 1200, m_Seite = 1 };
        huelsen.m_Huelse.Datei = 1; huelsen.m_Huelse.Eintrag = 3;
        double seen = 0;
        int ret = Call((int)WallPanelDialogType.WallAbsturzHuelsen, null, &huelsen,
            d => { seen = d.m_wallAbHuelsenDlg_Data.WandAbsturzHuelsen.Distance_Between; d.m_wallAbHuelsenDlg_Data.WandAbsturzHuelsen.Distance_Between = 1500; }, DialogResult.OK);
        Assert.Equal((int)DialogResult.OK, ret);
        Assert.Equal(1200, seen);
        Assert.Equal(1500, huelsen.m_Abstand);
        Assert.Equal(300, huelsen.m_AbstandOben);
        Assert.Equal(3u, huelsen.m_Huelse.Eintrag);
    }

    [Fact]
    public void Sleeve_dialog_opens_first_on_its_own_default_placement()
    {
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(NemAll_Reg.NSYST_GetResRegBaseStr() + "\\WallPanelGUI\\WallAbsturzHuelsen", false);
        var huelsen = new WallPanel::ELSATRA_HUELSEN_ABSTURZ_PARAM();
        int height = 0;
        Call((int)WallPanelDialogType.WallAbsturzHuelsen, null, &huelsen, d => height = d.Height, DialogResult.Cancel);
        Assert.Equal(700 * 70 / 100, height);
    }

    [Fact]
    public void Design_comes_back_on_OK_and_stays_on_Cancel()
    {
        var design = new WallPanel::NmFtWallDesignAttributes { m_HoeheStandardelement = 3000, m_TypStandardelement = 60 };
        Call((int)WallPanelDialogType.WallDesignAttributes, &design, null, d => d.m_wallDesignDlg_Data.WallDesign.CreateBaseEle = true, DialogResult.Cancel);
        Assert.Equal(0, design.m_SockelErzeugen);
        bool shown = false;
        Call((int)WallPanelDialogType.WallDesignAttributes, &design, null, d => { shown = d.m_wallDesignDlg_Data.WallDesign.PropertyCommands["HeightStdEle"].Visible; d.m_wallDesignDlg_Data.WallDesign.CreateBaseEle = true; }, DialogResult.OK);
        Assert.True(shown);
        Assert.Equal(1, design.m_SockelErzeugen);
        Assert.Equal(3000, design.m_HoeheStandardelement);
        Assert.Equal(60, design.m_TypStandardelement);
    }

    /// <summary>The names of the rows that the grid of the dialog's built-in parts shows.</summary>
    static string[] PartsRows(Control parent)
    {
        foreach (Control c in parent.Controls)
        {
            NemPG_PropertyGrid grid = c as NemPG_PropertyGrid;
            if (grid != null && grid.SelectedObject is PG_WandTafelEBT_Data)
            {
                GridItem root = grid.SelectedGridItem;
                if (root == null)
                    return new string[0];
                while (root.Parent != null)
                    root = root.Parent;
                return root.GridItems.Cast<GridItem>().SelectMany(g => g.GridItems.Cast<GridItem>()).Select(g => g.PropertyDescriptor.Name).ToArray();
            }
            string[] rows = PartsRows(c);
            if (rows != null)
                return rows;
        }
        return null;
    }

    [Fact]
    public void Element_dialog_shows_the_built_in_parts_of_its_items_and_hands_back_edits()
    {
        var design = new WallPanel::NmFtWallDesignAttributes { m_TypStandardelement = 60 };
        var inserts = new WallPanel::NmFtWallInsertsCalcRules_WaTa();
        WallPanel::NmFtWallInsert_WaTa* anchor = (WallPanel::NmFtWallInsert_WaTa*)((byte*)&inserts + 8);
        anchor->m_Einbauteil.Datei = 1; anchor->m_Einbauteil.Eintrag = 1;
        *((int*)&inserts + 3) = 1;
        var p = new SteelProfile::NemGUIParameter { m_right = 1000, m_bottom = 700 };
        string[] solid = null, plinth = null;
        var answer = DialogDriver.Answer<WallPanelDLGNew>(d =>
        {
            solid = PartsRows(d);
            d.m_wallParamDlg_Data.GlobalEBT_Data.LowerAnchorStdEle_Wall.Eintrag = 4;
            d.Controls.OfType<BaseDLG_Ctrl>().First().SelectedItemTreeCtrl = 2;
            plinth = PartsRows(d);
        }, DialogResult.OK);
        WallPanel::Module1.CallWallPanelDlg(&p, (int)WallPanelDialogType.ElementParameter, (int)ElementType.ELSATRA_FT_WALLPLATE, (int)FertigteilType.MT_Wandtafel, 0,
            &design, null, null, null, null, null, null, &inserts, null, null);
        answer.Wait();
        Assert.Contains("LowerAnchorStdEle_Wall", solid);
        Assert.Contains("bLowerAnchorBaseEle", plinth);
        Assert.DoesNotContain("bLowerAnchorStdEle", plinth);
        Assert.Equal(4u, anchor->m_Einbauteil.Eintrag);
    }

    [Fact]
    public void A_built_in_part_shows_and_hands_back_its_position_and_rotation_in_their_own_fields()
    {
        var design = new WallPanel::NmFtWallDesignAttributes { m_TypStandardelement = 60 };
        var inserts = new WallPanel::NmFtWallInsertsCalcRules_WaTa();
        WallPanel::NmFtWallInsert_WaTa* anchor = (WallPanel::NmFtWallInsert_WaTa*)((byte*)&inserts + 8);
        anchor->m_X = 250; anchor->m_Z = 100; anchor->m_DrehungZ = 30;
        var p = new SteelProfile::NemGUIParameter { m_right = 1000, m_bottom = 700 };
        double x = 0, rz = 0;
        var answer = DialogDriver.Answer<WallPanelDLGNew>(d =>
        {
            var lage = d.m_wallParamDlg_Data.GlobalEBT_Data.LowerAnchorStdEle_Wall.Lage;
            x = lage.X; rz = lage.RotationZ;
            lage.Y = 300; lage.RotationX = 45;
        }, DialogResult.OK);
        WallPanel::Module1.CallWallPanelDlg(&p, (int)WallPanelDialogType.ElementParameter, (int)ElementType.ELSATRA_FT_WALLPLATE, (int)FertigteilType.MT_Wandtafel, 0,
            &design, null, null, null, null, null, null, &inserts, null, null);
        answer.Wait();
        Assert.Equal(250, x);
        Assert.Equal(30, rz);
        Assert.Equal(300, anchor->m_Y);
        Assert.Equal(45, anchor->m_DrehungX);
        Assert.Equal(100, anchor->m_Z);
    }

    [Fact]
    public void Element_data_change_opens_on_its_element_type_and_hands_back_edits()
    {
        BaseFormDlg.SetDormerioRect(0, 1000, 0, 700);   // as the host does before it opens the dialog
        var dlg = new WallChangeParamDlg(NmFtElementType.WallPanelSandwich);
        int page = -1;
        var answer = DialogDriver.Answer<WallChangeParamDlg>(d =>
        {
            page = d.Controls.OfType<BaseDLG_Ctrl>().First().SelectedItemTreeCtrl;
            ((WallParamDlg_Data)d.m_Data).LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm.ThicknessOfLayer = 120;
        }, DialogResult.OK);
        Assert.Equal(DialogResult.OK, dlg.ShowDialog());
        answer.Wait();
        Assert.Equal(1, page);
        Assert.Equal(120, ((WallParamDlg_Data)dlg.m_Data).LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm.ThicknessOfLayer);
    }

    [Fact]
    public void Element_dialog_opens_with_the_pages_of_its_design_type_and_hands_back_edits()
    {
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(NemAll_Reg.NSYST_GetResRegBaseStr() + "\\WallPanelGUI\\ElementParameter", false);
        WallPanelDlg.DlgType = WallPanelDialogType.DlgType_Element;
        WallPanelDlg.dormerioRect = new System.Drawing.Rectangle(0, 0, 1000, 700);
        WallPanelDLGNew.DlgType = WallPanelDialogType.NmFT_DIALOG_WALLPANEL_STD;
        WallPanelDLGNew.fertigteiltype = FertigteilType.MT_Wandtafel;
        var dlg = new WallPanelDlg();
        dlg.pg_WallDesignAttribData.TypeStdEle = NmFtElementType.NmGT_SANDWICH_WALL_ELEMENT;
        string[] pages = null;
        int height = 0;
        var answer = DialogDriver.Answer<WallPanelDlg>(d =>
        {
            pages = d.Controls.Find("treeView1", true).OfType<TreeView>().First().Nodes.Cast<TreeNode>().Select(n => n.Text).ToArray();
            height = d.Height;
            d.pg_LayerAttrib_Data_sandwich_daemm.ThicknessOfLayer = 120;
        }, DialogResult.OK);
        Assert.Equal(DialogResult.OK, dlg.ShowDialog());
        answer.Wait();
        Assert.Contains(WallPanelDlg.STR_TABLE.GetString("IDS_PG_WANDTAFEL_SANDWICH"), pages);
        Assert.DoesNotContain(WallPanelDlg.STR_TABLE.GetString("IDS_PG_WANDTAFEL_MASSIV"), pages);
        Assert.Equal(700, height);
        Assert.Equal(120, dlg.pg_LayerAttrib_Data_sandwich_daemm.ThicknessOfLayer);
    }

    [Fact]
    public void Element_dialog_after_the_other_wall_type_opens_on_a_page_and_closes()
    {
        WallPanelDlg.DlgType = WallPanelDialogType.DlgType_Element;
        WallPanelDlg.dormerioRect = new System.Drawing.Rectangle(0, 0, 1000, 700);
        WallPanelDLGNew.DlgType = WallPanelDialogType.NmFT_DIALOG_WALLPANEL_STD;
        WallPanelDLGNew.fertigteiltype = FertigteilType.MT_Wandtafel;
        string page = null;
        foreach (var type in new[] { NmFtElementType.NmGT_SANDWICH_WALL_ELEMENT, NmFtElementType.NmGT_SOLID_WALL_ELEMENT })
        {
            var dlg = new WallPanelDlg();
            dlg.pg_WallDesignAttribData.TypeStdEle = type;
            var answer = DialogDriver.Answer<WallPanelDlg>(d =>
            {
                TreeView tree = d.Controls.Find("treeView1", true).OfType<TreeView>().First();
                page = tree.SelectedNode?.Text;
                tree.SelectedNode = tree.Nodes[1].LastNode ?? tree.Nodes[1];   // the sandwich's hidden shell, kept on close
            }, DialogResult.OK);
            Assert.Equal(DialogResult.OK, dlg.ShowDialog());
            answer.Wait();
        }
        Assert.Equal(WallPanelDlg.STR_TABLE.GetString("IDS_PG_ALLGEMEIN"), page);
    }
}
