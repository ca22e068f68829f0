extern alias SteelProfile;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Dormebex.FertigteileGUI.Forms;
using Dormebex.FertigteileGUI.SteelProfileGUI;
using Dormebex.Interfaces;
using Dormebex.UserControl.NemPropertyPage;
using DormerioSetup;
using Xunit;

/// <summary>Values typed into the grid of an export's dialog, as Mono's grid takes them, then OK.</summary>
public unsafe class GridInputTests
{
    public GridInputTests()
    {
        Setup.Run(Setup.DefaultDataRoot());
    }

    static NemPG_PropertyGrid Grid(Control parent)
    {
        foreach (Control c in parent.Controls)
        {
            NemPG_PropertyGrid grid = c as NemPG_PropertyGrid ?? Grid(c);
            if (grid != null && grid.SelectedObject != null)
                return grid;
        }
        return null;
    }

    static GridItem Row(GridItem parent, string name)
    {
        foreach (GridItem item in parent.GridItems)
        {
            GridItem found = item.PropertyDescriptor != null && item.PropertyDescriptor.Name == name ? item : Row(item, name);
            if (found != null)
                return found;
        }
        return null;
    }

    /// <summary>
    /// What Mono's grid does with the text typed into a row (PropertyGridView.TrySetEntry), with the
    /// grid's message boxes answered; returns their texts.
    /// </summary>
    static List<string> Type(NemPG_PropertyGrid grid, string name, string text)
    {
        GridItem row = Row(grid, name);
        return MessageBoxes.AnsweredDuring(() =>
            row.GetType().GetMethod("SetValue", new[] { typeof(object), typeof(string).MakeByRefType() }).Invoke(row, new object[] { text, null }));
    }

    static GridItem Row(NemPG_PropertyGrid grid, string name)
    {
        GridItem root = grid.SelectedGridItem;
        while (root.Parent != null)
            root = root.Parent;
        return Row(root, name);
    }

    /// <summary>Text typed into a row and Return pressed; returns the texts of the message boxes shown.</summary>
    static List<string> Enter(NemPG_PropertyGrid grid, string name, string text)
    {
        Row(grid, name).Select();
        return MessageBoxes.AnsweredOnReturn(grid, text);
    }

    /// <summary>Waits until a dialog of type T shows its grid (it fills it in Load).</summary>
    static Task Filled<T>() where T : Form
    {
        return Task.Run(() =>
        {
            for (int i = 0; i < 600; i++)
            {
                T dlg = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Visible && f.IsHandleCreated);
                if (dlg != null && (bool)dlg.Invoke((Func<bool>)(() => Grid(dlg) != null)))
                    return;
                Thread.Sleep(50);
            }
        });
    }

    private static SteelProfile::NemGUIParameter Parameter()
    {
        return new SteelProfile::NemGUIParameter { m_right = 1000, m_bottom = 700 };
    }

    [Fact]
    public void An_angle_out_of_range_is_refused_and_the_host_keeps_its_angle()
    {
        var rules = new SteelProfile::NmFtFloorAnchorsCalcRules();
        rules.m_AngleForConstruction.m_Angle = Math.PI / 4;
        // The angle is shown for a chosen anchor element.
        rules.m_Ankerelement.Datei = 1; rules.m_Ankerelement.Eintrag = 1;
        var p = Parameter();
        List<string> messages = null;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => messages = Type(Grid(d), "AngleForConstruction", "400"), DialogResult.OK);
        SteelProfile::Module1.CallFloorAnchorsCalcRulesDlg(&p, (int)FertigteilType.MT_Elementdecke, &rules);
        answer.Wait();
        Assert.Equal(new[] { "Bitte einen Wert zwischen 0 und 360 eingeben." }, messages);
        Assert.Equal(Math.PI / 4, rules.m_AngleForConstruction.m_Angle, 9);
    }

    [Fact]
    public void A_steel_profile_trimmer_opens_on_its_steel_profile_rows()
    {
        var rules = new SteelProfile::NmFtTrimmerCalcRules { m_TrimmerType = 2, m_AnzahlSpannrichtung = 1 };
        var p = Parameter();
        bool profile = false, fixture = true;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d =>
        {
            GridItem root = Grid(d).SelectedGridItem;
            while (root.Parent != null)
                root = root.Parent;
            profile = Row(root, "TrimmerForSpanDirection_SP") != null;
            fixture = Row(root, "TrimmerForCrossDirection_A_EBT") != null;
        }, DialogResult.Cancel);
        SteelProfile::Module1.CallTrimmerCalcRulesDlg(&p, (int)ElementType.FT_Wall, (int)FertigteilType.MT_Massivwand, &rules);
        answer.Wait();
        Assert.True(profile);
        Assert.False(fixture);
    }

    [Fact]
    public void A_lattice_girder_trimmer_opens_with_its_anchorage_row()
    {
        var rules = new SteelProfile::NmFtTrimmerCalcRules { m_TrimmerType = 3 };
        var p = Parameter();
        bool anchorage = false;
        var answer = DialogDriver.Answer<SteelProfileDlg>(d => anchorage = Row(Grid(d), "AnchorageToBorder") != null, DialogResult.Cancel);
        SteelProfile::Module1.CallTrimmerCalcRulesDlg(&p, (int)ElementType.FT_Floor, (int)FertigteilType.MT_Elementdecke, &rules);
        answer.Wait();
        Assert.True(anchorage);
    }

    [Fact]
    public void A_hand_placed_steel_profile_opens_on_its_option_rows_and_hands_back_tilt_and_double()
    {
        // At the first start (no layout kept) the rows with their buttons lie inside the grid.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(NemAll_Reg.NSYST_GetResRegBaseStr() + @"\SteelProfileGUI\SteelProfileManu_Dlg", false);
        var manu = new SteelProfile::NmFtSteelprofileManu { m_Kippen = (int)NmFtProfileKippen.Kippen_links };
        manu.m_Steelprofil.Eintrag = 3;
        var p = Parameter();
        List<string> messages = null;
        int rows = 0, grid = 0;
        var answer = DialogDriver.Answer<SteelprofileParamDlg>(d =>
        {
            rows = Grid(d).PropertyGridView.Right; grid = Grid(d).Width;
            messages = Type(Grid(d), "TurnProfile", "Kippen rechts").Concat(Type(Grid(d), "DoubleProfiles", "true")).ToList();
        }, DialogResult.OK);
        SteelProfile::Module1.CallSteelProfileParametersDlg_Manu(&p, &manu);
        answer.Wait();
        Assert.InRange(rows, 1, grid);
        Assert.Empty(messages);
        Assert.Equal((int)NmFtProfileKippen.Kippen_rechts, manu.m_Kippen);
        Assert.Equal(1, manu.m_Doppelt);
    }

    /// <summary>The grid's drop-down, where the user clicks the third entry of the list.</summary>
    class ListPick : IWindowsFormsEditorService
    {
        public string[] Texts;
        public void CloseDropDown() { }
        public DialogResult ShowDialog(Form dialog) { return DialogResult.None; }
        public void DropDownControl(Control control)
        {
            ListBox list = (ListBox)control;
            Texts = list.Items.Cast<object>().Select(list.GetItemText).ToArray();
            list.SelectedIndex = 2;
        }
    }

    [Fact]
    public void A_bar_count_typed_in_and_a_stirrup_type_picked_reach_the_host()
    {
        var era = new SteelProfile::NmFtFFBauteilParam { m_G_Durchmesser = 12, m_G_Anzahl = 2, m_B1_Durchmesser = 12, m_B1_Anzahl = 2, m_B2_Durchmesser = 8, m_B2_Abstand = 150, m_B3_Durchmesser = 10, m_B3_Anzahl = 2 };
        List<string> messages = null;
        var pick = new ListPick();
        // The dialog covers its owner, the host's window.
        using (Form host = new Form { ClientSize = new System.Drawing.Size(1000, 700) })
        {
            host.Show();
            var p = new SteelProfile::NemGUIParameter { m_hWnd = (int)host.Handle, m_right = 1000, m_bottom = 800 };
            var answer = Filled<BewRandReinfDlg>().ContinueWith(t => DialogDriver.Answer<BewRandReinfDlg>(d =>
            {
                messages = Type(Grid(d), "G_anzahl", "3");
                // What the grid's ▼ does: the row's editor on the row, its pick set as the row's value.
                GridItem row = Grid(d).SelectedGridItem;
                while (row.Parent != null)
                    row = row.Parent;
                row = Row(row, "B2_typ");
                row.GetType().GetMethod("EditValue").Invoke(row, new object[] { pick });
            }, DialogResult.OK).Wait());
            SteelProfile::Module1.CallBewRandReinfAttribsDlg(&p, &era);
            answer.Wait();
        }
        Assert.Empty(messages);
        Assert.Equal(3u, era.m_G_Anzahl);
        Assert.Equal(3u, era.m_B1_Anzahl);
        Assert.Equal(new[] { "rechts, links, oben, unten", "beliebig", "Rechteck", "übersteigend" }, pick.Texts);
        Assert.Equal(2, era.m_B2_Typ);
    }

    [Fact]
    public void Hook_lengths_typed_in_are_taken_and_one_out_of_the_rows_range_is_refused()
    {
        var era = new SteelProfile::NmFtFFBauteilParam { m_Typ = 1, m_G_Durchmesser = 12, m_G_Anzahl = 2, m_B1_Durchmesser = 12, m_B1_Anzahl = 2, m_B2_Durchmesser = 8, m_B2_Abstand = 150, m_B3_Durchmesser = 10, m_B3_Anzahl = 2 };
        List<string> taken = null, refused = null;
        Dormebex.FertigteileGUI.IxsaVex.PG_BewRandEinf_Data data = null;
        double b3 = 0;
        using (Form host = new Form { ClientSize = new System.Drawing.Size(1000, 700) })
        {
            host.Show();
            var p = new SteelProfile::NemGUIParameter { m_hWnd = (int)host.Handle, m_right = 1000, m_bottom = 800 };
            var answer = Filled<BewRandReinfDlg>().ContinueWith(t => DialogDriver.Answer<BewRandReinfDlg>(d =>
            {
                data = d.m_BewRandEinf_Data.PGBewRandEinf_Data;
                b3 = data.B3_schenkellaenge_H3.lb_value;
                // The vertical edge's B1 "Hakenlänge oben" and "unten", then 200 m into one of B3's.
                taken = Enter(Grid(d), "B1_schenkellaenge_H2", "0.35").Concat(Enter(Grid(d), "B1_schenkellaenge_H1", "0.28")).ToList();
                refused = Enter(Grid(d), "B3_schenkellaenge_H3", "200");
            }, DialogResult.OK).Wait());
            SteelProfile::Module1.CallBewRandReinfAttribsDlg(&p, &era);
            answer.Wait();
        }
        Assert.Empty(taken);
        Assert.Equal(350, data.B1_schenkellaenge_H2.lb_value, 6);
        Assert.Equal(280, data.B1_schenkellaenge_H1.lb_value, 6);
        Assert.Equal(new[] { "Bitte einen Wert zwischen 0 und 100000 eingeben." }, refused);
        Assert.Equal(b3, data.B3_schenkellaenge_H3.lb_value);
    }
}
