extern alias SteelProfile;
using System;
using System.Linq;
using System.Windows.Forms;
using Dormebex.FertigteileGUI.SteelProfileGUI;
using Dormebex.Interfaces;
using DormerioSetup;
using Xunit;
using Work = SteelProfile::SteelProfileExports.SteelProfile_Work;

public unsafe class SteelProfileTests
{
    public SteelProfileTests()
    {
        Setup.Run(Setup.DefaultDataRoot());
    }

    private static SteelProfile::NemGUIParameter Parameter()
    {
        return new SteelProfile::NemGUIParameter { m_right = 1000, m_bottom = 700 };   // the host window's size: the dialogs keep theirs
    }

    [Fact]
    public void Profile_rules_set_in_the_dialog_come_back_on_OK()
    {
        var rules = new SteelProfile::NmFtSteelprofileCalcRules { m_MinimumLaenge = 500, m_Abrundungswert = 10 };
        rules.m_DurchmesserKante.Eintrag = 2;
        var p = Parameter();
        double seen = 0;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => { seen = d.pg_SteelProfData.MinimumLength; d.pg_SteelProfData.MinimumLength = 750; d.pg_SteelProfData.DoubleProfiles = true; }, DialogResult.OK);
        int ret = SteelProfile::Module1.CallSteelprofileCalcRulesDlg(&p, (int)ElementType.FT_Wall, (int)FertigteilType.MT_Massivwand, &rules);
        answer.Wait();
        Assert.Equal((int)DialogResult.OK, ret);
        Assert.Equal(500, seen);
        Assert.Equal(750, rules.m_MinimumLaenge);
        Assert.Equal(1, rules.m_AuchSteelProfileBeiBiegestaebenBeachten);
        Assert.Equal(2u, rules.m_DurchmesserKante.Eintrag);
        Assert.Equal(10, rules.m_Abrundungswert);
    }

    [Fact]
    public void Cancel_leaves_the_host_values()
    {
        var rules = new SteelProfile::NmFtTrimmerCalcRules { m_AbstandLinksSpannrichtung = 100 };
        var p = Parameter();
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => d.pg_TrimmData.LeftDisFromOpeningSpanDirection = 300, DialogResult.Cancel);
        int ret = SteelProfile::Module1.CallTrimmerCalcRulesDlg(&p, (int)ElementType.FT_Floor, (int)FertigteilType.MT_Elementdecke, &rules);
        answer.Wait();
        Assert.Equal((int)DialogResult.Cancel, ret);
        Assert.Equal(100, rules.m_AbstandLinksSpannrichtung);
    }

    [Fact]
    public void Floor_anchor_angle_is_shown_in_degrees_and_stored_in_radians()
    {
        var rules = new SteelProfile::NmFtFloorAnchorsCalcRules();
        rules.m_AngleForConstruction.m_Angle = Math.PI / 4;
        var p = Parameter();
        double seen = 0;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => { seen = d.pg_FloorAnchorData.AngleForConstruction; d.pg_FloorAnchorData.AngleForConstruction = 30; }, DialogResult.OK);
        SteelProfile::Module1.CallFloorAnchorsCalcRulesDlg(&p, (int)FertigteilType.MT_Elementdecke, &rules);
        answer.Wait();
        Assert.Equal(45, seen, 9);
        Assert.Equal(Math.PI / 6, rules.m_AngleForConstruction.m_Angle, 9);
    }

    [Fact]
    public void Layer_attributes_come_back_with_the_name_cut_to_the_native_field()
    {
        var auss = new SteelProfile::NmFtWallLayerAttributes { m_Dicke = 70 };
        var p = Parameter();
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => { d.pg_LayerAttrib_Data_Auss.ThicknessOfLayer = 80; d.pg_LayerAttrib_Data_Auss.Name = new string('x', 40); }, DialogResult.OK);
        SteelProfile::Module1.CallWallLayerAttributesDlg(&p, (int)FertigteilType.MT_Massivwand, &auss, null, null);
        answer.Wait();
        Assert.Equal(80, auss.m_Dicke);
        Assert.Equal(new string('x', 31), new string(auss.m_Name));
    }

    [Fact]
    public void Each_shell_node_edits_its_own_layer()
    {
        var p = Parameter();
        SteelProfileWallTreeItems inn = 0, auss = 0;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d =>
        {
            TreeView tree = d.Controls.Find("treeView1", true).OfType<TreeView>().First();
            foreach (TreeNode node in tree.Nodes[0].Nodes)
            {
                if (node.Text == SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_INN")) inn = (SteelProfileWallTreeItems)node.Tag;
                if (node.Text == SteelProfileDlg.STR_TABLE.GetString("IDS_SCHALE_AUSS")) auss = (SteelProfileWallTreeItems)node.Tag;
            }
        }, DialogResult.Cancel);
        SteelProfile::Module1.CallWallLayerAttributesDlg(&p, (int)FertigteilType.MT_Massivwand, null, null, null);
        answer.Wait();
        Assert.Equal(SteelProfileWallTreeItems.Innenschale, inn);
        Assert.Equal(SteelProfileWallTreeItems.Aussenschale, auss);
    }

    [Fact]
    public void Edge_reinforcement_lengths_follow_the_host_diameters_at_opening()
    {
        var era = new SteelProfile::NmFtFFBauteilParam { m_G_Durchmesser = 12, m_B1_Durchmesser = 12, m_B3_Durchmesser = 10 };
        era.m_Betonguete.Eintrag = 4; era.m_Stahlguete.Eintrag = 1;
        // At its first use the dialog covers its owner, the host's window.
        using var host = new Form { ClientSize = new System.Drawing.Size(1000, 700) };
        host.Show();
        var p = Parameter();
        p.m_hWnd = (int)host.Handle;
        double b1 = 0, b3 = 0;
        var answer = DialogDriver.Answer<Dormebex.FertigteileGUI.Forms.BewRandReinfDlg>(d => { b1 = d.m_BewRandEinf_Data.PGBewRandEinf_Data.B1_schenkellaenge_L1.lb_value; b3 = d.m_BewRandEinf_Data.PGBewRandEinf_Data.B3_schenkellaenge_L3.lb_value; }, DialogResult.Cancel);
        SteelProfile::Module1.CallBewRandReinfAttribsDlg(&p, &era);
        answer.Wait();
        Assert.Equal(new Dormebex.SyvoLix.PG_Data.PG_VerAnkLanR_Data(12).lb_value, b1);
        Assert.Equal(new Dormebex.SyvoLix.PG_Data.PG_VerAnkLanR_Data(10).lb_value, b3);
    }

    [Fact]
    public void A_vertical_edge_and_its_cover_are_shown_and_come_back_unchanged_on_OK()
    {
        var era = new SteelProfile::NmFtFFBauteilParam { m_Typ = 1, m_G_Betondeckung = 25, m_G_Durchmesser = 12, m_B1_Durchmesser = 12, m_B3_Durchmesser = 10 };
        using var host = new Form { ClientSize = new System.Drawing.Size(1000, 700) };
        host.Show();
        var p = Parameter();
        p.m_hWnd = (int)host.Handle;
        Dormebex.SyvoLix.EraTyp typ = 0;
        double cover = 0;
        var answer = DialogDriver.Answer<Dormebex.FertigteileGUI.Forms.BewRandReinfDlg>(d => { typ = d.m_BewRandEinf_Data.PGBewRandEinf_Data.Typ; cover = d.m_BewRandEinf_Data.PGBewRandEinf_Data.G_betondeckung; }, DialogResult.OK);
        int ret = SteelProfile::Module1.CallBewRandReinfAttribsDlg(&p, &era);
        answer.Wait();
        Assert.Equal((int)DialogResult.OK, ret);
        Assert.Equal(Dormebex.SyvoLix.EraTyp.eEra_Vert, typ);
        Assert.Equal(25, cover);
        Assert.Equal(1, era.m_Typ);
        Assert.Equal(25, era.m_G_Betondeckung);
    }

    [Fact]
    public void Edge_profile_diameter_is_shown_and_a_changed_one_comes_back_on_OK()
    {
        var rules = new SteelProfile::NmGbAddBaseReinfCalcRules();
        rules.m_BSK_SteelprofileEdge_Diameter.Eintrag = 10;
        var p = Parameter();
        uint seen = 0;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => { seen = d.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeDiameter; d.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeDiameter = 16; }, DialogResult.OK);
        int ret = SteelProfile::Module1.CallAddBaseReinfCalcRulesDlg(&p, (int)FertigteilType.MT_Elementdecke, &rules);
        answer.Wait();
        Assert.Equal((int)DialogResult.OK, ret);
        Assert.Equal(10u, seen);
        Assert.Equal(16u, rules.m_BSK_SteelprofileEdge_Diameter.Eintrag);
    }

    [Fact]
    public void Manual_trimmer_limits_set_in_the_dialog_come_back_on_OK()
    {
        var massiv = new SteelProfile::NmFtWallLayerAttributes { m_AuswechslungErzeugen = 1, m_GrenzabstandOben = 300 };
        var p = Parameter();
        double seen = 0;
        var answer = DialogDriver.Answer<Dormebex.FertigteileGUI.Forms.ManuAuswechsDlg>(d =>
        {
            var limits = ((Dormebex.FertigteileGUI.PG_Data.ManuAuswechs_Data)d.m_Data).Massiv_Data.BewRandAbstd_Data;
            seen = limits.NearFarLimitTOP;
            limits.NearFarLimitTOP = 450;
        }, DialogResult.OK);
        int ret = SteelProfile::Module1.CallManuAuswechsDlg(&p, &massiv, null, null);
        answer.Wait();
        Assert.Equal((int)DialogResult.OK, ret);
        Assert.Equal(300, seen);
        Assert.Equal(450, massiv.m_GrenzabstandOben);
        Assert.Equal(1, massiv.m_AuswechslungErzeugen);
    }
}
