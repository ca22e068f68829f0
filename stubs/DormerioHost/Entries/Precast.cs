// Host entries of the precast exports (018 status/locking, 019 steel profiles, 022 wall panels): the
// host shows its window, fills the native structs as it would, calls the export over its window
// and prints the struct values after the dialog (the exports write them back on OK only).
//   StatusLock [status] [locking]     018: status and locking of a precast unit
//   SteelProfile <dialog>             019: one of its 15 entry points (no dialog: the list); bewrand [vertical]: the edge's orientation
//   WallPanel <design|sleeves|element> 022: design, fall-protection sleeves or element parameters
//   WallPanel <change|tree> [massiv|sandwich]  042's WallChangeParamDlg and WallPanelDlg for a solid or sandwich panel
extern alias StatusLock;
extern alias SteelProfile;
extern alias WallPanel;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace DormerioHost
{
    static partial class Entries
    {
        /// <summary>The host window over which the exports open their dialogs.</summary>
        static Form PrecastHostWindow()
        {
            Form host = new Form { Text = "Dormerio (host stand-in)", ClientSize = new Size(1000, 700), StartPosition = FormStartPosition.Manual, Location = new Point(0, 0) };
            host.Show();
            Application.DoEvents();
            return host;
        }

        public static unsafe int StatusLock(string[] args)
        {
            using (Form host = PrecastHostWindow())
            {
                StatusLock::NemGUIParameter parameter = new StatusLock::NemGUIParameter { m_hWnd = (int)host.Handle, m_left = host.Left, m_top = host.Top, m_right = host.Right, m_bottom = host.Bottom };
                StatusLock::NmBtAddress status = new StatusLock::NmBtAddress { Datei = 1, Eintrag = args.Length > 0 ? uint.Parse(args[0]) : 220 };
                StatusLock::NmFtLockingType locking = new StatusLock::NmFtLockingType { m_value = args.Length > 1 ? int.Parse(args[1]) : 0 };
                Console.WriteLine("in:  status " + status.Eintrag + ", locking " + locking.m_value);
                int ret = StatusLock::Module1.CallStatusLockHandlingDlg(&parameter, (int)Dormebex.Interfaces.FertigteilType.MT_Massivwand, &status, &locking);
                Console.WriteLine("result " + ret + (ret == (int)DialogResult.OK ? " (OK)" : ""));
                Console.WriteLine("out: status " + status.Eintrag + ", locking " + locking.m_value);
                return ret == (int)DialogResult.OK ? 0 : 1;
            }
        }
    
        /// <summary>A native struct's fields, one a line (catalogue addresses as file/entry).</summary>
        static void PrintStruct(string name, object value)
        {
            Console.WriteLine(name + ":");
            foreach (FieldInfo f in value.GetType().GetFields(BindingFlags.Public | BindingFlags.Instance))
            {
                if (f.FieldType.Name.Contains("FixedBuffer"))
                    continue;
                object v = f.GetValue(value);
                FieldInfo datei = v == null ? null : v.GetType().GetField("Datei");
                string text = datei != null ? datei.GetValue(v) + "/" + v.GetType().GetField("Eintrag").GetValue(v)
                    : v != null && v.GetType().GetField("m_Angle") != null ? v.GetType().GetField("m_Angle").GetValue(v).ToString()
                    : Convert.ToString(v);
                Console.WriteLine("  " + f.Name + " = " + text);
            }
        }

        public static unsafe int SteelProfile(string[] args)
        {
            string[] dialogs = { "wall", "floor", "profile", "trimmer", "flooranchors", "wallanchors", "stiffening", "ebtwall", "ebtfloor", "addbasereinf", "layers", "manu", "modi", "bewrand", "manuauswechs" };
            string dialog = args.Length > 0 ? args[0].ToLowerInvariant() : "";
            if (Array.IndexOf(dialogs, dialog) < 0)
            {
                Console.WriteLine("usage: SteelProfile <" + string.Join("|", dialogs) + ">");
                return 2;
            }
            int wall = (int)Dormebex.Interfaces.ElementType.FT_Wall, floor = (int)Dormebex.Interfaces.ElementType.FT_Floor;
            int ft = (int)(dialog == "floor" || dialog.StartsWith("floor") || dialog == "ebtfloor" || dialog == "addbasereinf" ? Dormebex.Interfaces.FertigteilType.MT_Elementdecke : Dormebex.Interfaces.FertigteilType.MT_Massivwand);
            // The host's values: catalogue entries of the sample catalogues, lengths in mm.
            SteelProfile::NmFtSteelprofileCalcRules profile = new SteelProfile::NmFtSteelprofileCalcRules { m_ProfileabstandBeiZweiProfile = 50, m_Abrundungswert = 10, m_Kuerzungswert = 20, m_MinimumLaenge = 500 };
            profile.m_DurchmesserKante.Eintrag = 1; profile.m_DurchmesserEndkante.Eintrag = 2; profile.m_DurchmesserInnen.Eintrag = 3;
            SteelProfile::NmFtTrimmerCalcRules trimmer = new SteelProfile::NmFtTrimmerCalcRules { m_TrimmerType = 2, m_AbstandLinksSpannrichtung = 100, m_AbstandRechtsSpannrichtung = 100, m_AnzahlSpannrichtung = 1 };
            trimmer.m_SpannrichtungProfil.Eintrag = 1;
            SteelProfile::NmFtWallStiffeningAnchorsCalcRules anchors = new SteelProfile::NmFtWallStiffeningAnchorsCalcRules { m_AnkerartUnten = 1, m_HoeheBetonstabUnten = 100, m_BreiteBetonstabUnten = 80, m_AnkerartOben = 2, m_DivisorWandhoehe = 3, m_KuerzenUm = 25 };
            anchors.m_BetonstabUnten.Datei = 1; anchors.m_BetonstabUnten.Eintrag = 2; anchors.m_Aussteifungsband.Datei = 1; anchors.m_Aussteifungsband.Eintrag = 4;
            SteelProfile::NmFtFloorAnchorsCalcRules floorAnchors = new SteelProfile::NmFtFloorAnchorsCalcRules { m_DistanceForConstruction = 300, m_MinimalUfKantenabstand = 150 };
            floorAnchors.m_Ankerelement.Datei = 1; floorAnchors.m_Ankerelement.Eintrag = 1; floorAnchors.m_AngleForConstruction.m_Angle = Math.PI / 4;
            SteelProfile::NmGbAddBaseReinfCalcRules baseReinf = new SteelProfile::NmGbAddBaseReinfCalcRules { m_BSK_SteelprofileEdge_MinLenght = 400, m_BSK_SteelprofileInside_minMinLength = 600 };
            baseReinf.m_BSK_SteelprofileEdge_Diameter.Eintrag = 10; // 10 mm, a key of the diameter list
            SteelProfile::NmFtWallLayerAttributes auss = new SteelProfile::NmFtWallLayerAttributes { m_Nummer = 1, m_Dicke = 70 }, prof = new SteelProfile::NmFtWallLayerAttributes { m_Nummer = 2, m_Dicke = 100 }, inn = new SteelProfile::NmFtWallLayerAttributes { m_Nummer = 3, m_Dicke = 70 };
            SteelProfile::NmFtSteelprofileManu manu = new SteelProfile::NmFtSteelprofileManu { m_Kippen = 1 };
            manu.m_Steelprofil.Eintrag = 3;
            SteelProfile::NmFtFFBauteilParam era = new SteelProfile::NmFtFFBauteilParam { m_G_Durchmesser = 12, m_G_Anzahl = 2, m_B1_Durchmesser = 12, m_B1_Anzahl = 2, m_B2_Durchmesser = 8, m_B2_Abstand = 150, m_B3_Durchmesser = 10, m_B3_Anzahl = 2 };
            era.m_Betonguete.Eintrag = 4; era.m_Stahlguete.Eintrag = 1; // C35/45, BSt 500 S
            // The opening's edge: horizontal with a cover of 35 mm, or vertical (bewrand vertical, m_Typ 1) with 25 mm, in each table too.
            era.m_Typ = dialog == "bewrand" && args.Length > 1 && args[1] == "vertical" ? 1 : 0; era.m_G_Betondeckung = era.m_Typ == 1 ? 25 : 35;
            for (int i = 0; i < 5; i++) { if (i < 3) era.m_Betondeckung_Buegel[i] = era.m_G_Betondeckung; era.m_Betondeckung_Eisen[i] = era.m_G_Betondeckung; }
            // Manual trimmer: a solid wall's layer (trimmer on) and a sandwich wall's visible and hidden shells.
            SteelProfile::NmFtWallLayerAttributes massiv = new SteelProfile::NmFtWallLayerAttributes { m_AuswechslungErzeugen = 1, m_GrenzabstandOben = 300, m_GrenzabstandUnten = 200, m_GrenzabstandSeite = 250 },
                sicht = new SteelProfile::NmFtWallLayerAttributes { m_GrenzabstandOben = 150, m_GrenzabstandUnten = 150, m_GrenzabstandSeite = 150 }, unsicht = sicht;
            using (Form host = PrecastHostWindow())
            {
                SteelProfile::NemGUIParameter p = new SteelProfile::NemGUIParameter { m_hWnd = (int)host.Handle, m_left = host.Left, m_top = host.Top, m_right = host.Right, m_bottom = host.Bottom };
                int ret = 0;
                switch (dialog)
                {
                    case "wall": ret = SteelProfile::Module1.CallSteelProfileWallDlg(&p, ft, &profile, &trimmer, &anchors, &auss, &prof, &inn); break;
                    case "floor": ret = SteelProfile::Module1.CallSteelProfileFloorDlg(&p, ft, &profile, &trimmer, &floorAnchors, &baseReinf); break;
                    case "profile": ret = SteelProfile::Module1.CallSteelprofileCalcRulesDlg(&p, wall, ft, &profile); break;
                    case "trimmer": ret = SteelProfile::Module1.CallTrimmerCalcRulesDlg(&p, wall, ft, &trimmer); break;
                    case "flooranchors": ret = SteelProfile::Module1.CallFloorAnchorsCalcRulesDlg(&p, ft, &floorAnchors); break;
                    case "wallanchors": ret = SteelProfile::Module1.CallWallAnchorsCalcRulesDlg(&p, ft, &anchors); break;
                    case "stiffening": ret = SteelProfile::Module1.CallWallStiffeningCalcRulesDlg(&p, ft, &anchors); break;
                    case "ebtwall": ret = SteelProfile::Module1.CallEBTWallCalcRulesDlg(&p, ft, &anchors); break;
                    case "ebtfloor": ret = SteelProfile::Module1.CallEBTFloorCalcRulesDlg(&p, ft, &floorAnchors); break;
                    case "addbasereinf": ret = SteelProfile::Module1.CallAddBaseReinfCalcRulesDlg(&p, ft, &baseReinf); break;
                    case "layers": ret = SteelProfile::Module1.CallWallLayerAttributesDlg(&p, ft, &auss, &prof, &inn); break;
                    case "manu": ret = SteelProfile::Module1.CallSteelProfileParametersDlg_Manu(&p, &manu); break;
                    case "modi": ret = SteelProfile::Module1.CallSteelProfileParametersDlg_Modi(&p, &manu); break;
                    case "bewrand": ret = SteelProfile::Module1.CallBewRandReinfAttribsDlg(&p, &era); break;
                    case "manuauswechs": ret = SteelProfile::Module1.CallManuAuswechsDlg(&p, &massiv, &sicht, &unsicht); break;
                }
                Console.WriteLine("result " + ret + (ret == (int)DialogResult.OK ? " (OK)" : ""));
                if (dialog == "wall" || dialog == "floor" || dialog == "profile") PrintStruct("NmFtSteelprofileCalcRules", profile);
                if (dialog == "wall" || dialog == "floor" || dialog == "trimmer") PrintStruct("NmFtTrimmerCalcRules", trimmer);
                if (dialog == "wall" || dialog == "wallanchors" || dialog == "stiffening" || dialog == "ebtwall") PrintStruct("NmFtWallStiffeningAnchorsCalcRules", anchors);
                if (dialog == "floor" || dialog == "flooranchors" || dialog == "ebtfloor") PrintStruct("NmFtFloorAnchorsCalcRules", floorAnchors);
                if (dialog == "floor" || dialog == "addbasereinf") PrintStruct("NmGbAddBaseReinfCalcRules", baseReinf);
                if (dialog == "wall" || dialog == "layers") { PrintStruct("NmFtWallLayerAttributes (outer)", auss); PrintStruct("NmFtWallLayerAttributes (profile)", prof); PrintStruct("NmFtWallLayerAttributes (inner)", inn); Console.WriteLine("names: outer '" + new string(auss.m_Name) + "', inner '" + new string(inn.m_Name) + "'"); }
                if (dialog == "manu" || dialog == "modi") PrintStruct("NmFtSteelprofileManu", manu);
                if (dialog == "bewrand") PrintStruct("NmFtFFBauteilParam", era);
                if (dialog == "manuauswechs")
                    foreach (var l in new[] { new { n = "solid", v = massiv }, new { n = "sandwich visible", v = sicht }, new { n = "sandwich hidden", v = unsicht } })
                        Console.WriteLine("trimmer " + l.n + ": made " + l.v.m_AuswechslungErzeugen + ", limits top " + l.v.m_GrenzabstandOben + ", bottom " + l.v.m_GrenzabstandUnten + ", side " + l.v.m_GrenzabstandSeite);
                return ret == (int)DialogResult.OK ? 0 : 1;
            }
        }
    
        public static unsafe int WallPanel(string[] args)
        {
            string[] dialogs = { "design", "element", "sleeves" };
            int dlgType = Array.IndexOf(dialogs, args.Length > 0 ? args[0].ToLowerInvariant() : "");
            if (dlgType < 0 && args.Length > 0 && (args[0] == "change" || args[0] == "tree"))
                return WallPanelDialog(args[0], args.Length > 1 && args[1] == "sandwich");
            if (dlgType < 0)
            {
                Console.WriteLine("usage: WallPanel <design|element|sleeves|change|tree> [massiv|sandwich]");
                return 2;
            }
            // The host's values: a solid wall panel of 3 m standard height on a 0.5 m plinth,
            // its layer, one anchor at the bottom and the fall-protection sleeves.
            WallPanel::NmFtWallDesignAttributes design = new WallPanel::NmFtWallDesignAttributes { m_HoeheStandardelement = 3000, m_TypStandardelement = 60, m_SockelErzeugen = 1, m_HoeheSockel = 500 };
            design.m_FugenprofilStandard.Datei = 1; design.m_FugenprofilStandard.Eintrag = 1;
            WallPanel::NmFtWallElementAttributes element = new WallPanel::NmFtWallElementAttributes { m_Elementart = 60 };
            element.m_ElementTypKatalog.Datei = 1; element.m_ElementTypKatalog.Eintrag = 1;
            design.m_WallDiff.ptr = &element; design.m_WallDiff.m_numofElements = 1;
            SteelProfile::NmFtWallLayerAttributes massiv = new SteelProfile::NmFtWallLayerAttributes { m_Nummer = 1, m_Dicke = 200, m_VerkuerzungUnten = 10 }, sockel = new SteelProfile::NmFtWallLayerAttributes { m_Nummer = 2, m_Dicke = 250 };
            massiv.m_ElementTypKatalog.Eintrag = 1;
            WallPanel::NmFtWallInsertsCalcRules_WaTa inserts = new WallPanel::NmFtWallInsertsCalcRules_WaTa();
            WallPanel::NmFtWallInsert_WaTa* anchor = (WallPanel::NmFtWallInsert_WaTa*)((byte*)&inserts + 8);
            anchor->m_Einbauteil.Datei = 1; anchor->m_Einbauteil.Eintrag = 1; anchor->m_X = 250; anchor->m_Z = 100;
            *((int*)&inserts + 3) = 1;
            WallPanel::ELSATRA_HUELSEN_ABSTURZ_PARAM huelsen = new WallPanel::ELSATRA_HUELSEN_ABSTURZ_PARAM { m_AbstandOben = 300, m_Abstand = 1200, m_Seite = 1 };
            huelsen.m_Huelse.Datei = 1; huelsen.m_Huelse.Eintrag = 3;
            using (Form host = PrecastHostWindow())
            {
                SteelProfile::NemGUIParameter p = new SteelProfile::NemGUIParameter { m_hWnd = (int)host.Handle, m_left = host.Left, m_top = host.Top, m_right = host.Right, m_bottom = host.Bottom };
                int ret = WallPanel::Module1.CallWallPanelDlg(&p, dlgType, (int)Dormebex.Interfaces.ElementType.ELSATRA_FT_WALLPLATE, (int)Dormebex.Interfaces.FertigteilType.MT_Wandtafel, 0,
                    &design, &massiv, null, null, null, &sockel, null, &inserts, &huelsen, &element);
                Console.WriteLine("result " + ret + (ret == (int)DialogResult.OK ? " (OK)" : ""));
                PrintStruct("NmFtWallDesignAttributes", design);
                PrintStruct("NmFtWallElementAttributes", element);
                PrintStruct("NmFtWallLayerAttributes (solid)", massiv);
                PrintStruct("NmFtWallLayerAttributes (plinth)", sockel);
                Console.WriteLine("lower anchor: active " + *((int*)&inserts + 3));
                PrintStruct("NmFtWallInsert_WaTa (lower anchor)", *anchor);
                PrintStruct("ELSATRA_HUELSEN_ABSTURZ_PARAM", huelsen);
                return ret == (int)DialogResult.OK ? 0 : 1;
            }
        }

        /// <summary>
        /// 042's own dialogs as the host opens them for a solid or a sandwich wall panel:
        /// WallChangeParamDlg ("Elementdaten ändern", over its element type) and WallPanelDlg (tree
        /// and grid, the element dialog over its design's element type); prints the layers after OK.
        /// </summary>
        static int WallPanelDialog(string dialog, bool sandwich)
        {
            using (Form host = PrecastHostWindow())
            {
                Dormebex.FertigteileGUI.IxsaVex.PG_LayerAttrib_Data[] layers;
                Form dlg;
                if (dialog == "change")
                {
                    Dormebex.DordaVik.UserControls.BaseFormDlg.SetDormerioRect(host.Left, host.Right, host.Top, host.Bottom);
                    var change = new Dormebex.FertigteileGUI.WallPanelGUI.WallChangeParamDlg(sandwich ? Dormebex.Interfaces.NmFtElementType.WallPanelSandwich : Dormebex.Interfaces.NmFtElementType.WallPanelMassiv);
                    var data = (Dormebex.FertigteileGUI.WallPanelGUI.WallParamDlg_Data)change.m_Data;
                    layers = new[] { data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv, data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_sicht, data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm, data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_unsicht };
                    dlg = change;
                }
                else
                {
                    Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg.DlgType = Dormebex.Interfaces.WallPanelDialogType.DlgType_Element;
                    Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg.elementtype = Dormebex.Interfaces.ElementType.ELSATRA_FT_WALLPLATE;
                    Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg.fertigteiltype = Dormebex.Interfaces.FertigteilType.MT_Wandtafel;
                    Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg.dormerioRect = new Rectangle(host.Left, host.Top, host.Width, host.Height);
                    // Its design page shows what the standard wall-panel dialog's statics ask for.
                    Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDLGNew.DlgType = Dormebex.Interfaces.WallPanelDialogType.NmFT_DIALOG_WALLPANEL_STD;
                    Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDLGNew.fertigteiltype = Dormebex.Interfaces.FertigteilType.MT_Wandtafel;
                    var tree = new Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg();
                    tree.pg_WallDesignAttribData.TypeStdEle = sandwich ? Dormebex.Interfaces.NmFtElementType.NmGT_SANDWICH_WALL_ELEMENT : Dormebex.Interfaces.NmFtElementType.NmGT_SOLID_WALL_ELEMENT;
                    tree.pg_WallDesignAttribData.HeightStdEle = 3000;
                    tree.pg_WandTafelEBT_Data.FtElementType = tree.pg_WallDesignAttribData.TypeStdEle; // the built-in parts of that panel
                    layers = new[] { tree.pg_LayerAttrib_Data_massiv, tree.pg_LayerAttrib_Data_sandwich_sicht, tree.pg_LayerAttrib_Data_sandwich_daemm, tree.pg_LayerAttrib_Data_sandwich_unsicht };
                    dlg = tree;
                }
                // The host's layers: a 200 mm solid panel, a sandwich of 70 + 100 + 150 mm.
                double[] thickness = { 200, 70, 100, 150 };
                for (int i = 0; i < layers.Length; i++)
                    layers[i].ThicknessOfLayer = thickness[i];
                int ret = (int)dlg.ShowDialog(host);
                Console.WriteLine("result " + ret + (ret == (int)DialogResult.OK ? " (OK)" : ""));
                if (dialog == "change")
                {
                    var data = (Dormebex.FertigteileGUI.WallPanelGUI.WallParamDlg_Data)((Dormebex.FertigteileGUI.WallPanelGUI.WallChangeParamDlg)dlg).m_Data;
                    layers = new[] { data.LayerParams_Dlg_Massiv.LayerAttrib_Data_massiv, data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_sicht, data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_daemm, data.LayerParams_Dlg_Sandwich.LayerAttrib_Data_sandwich_unsicht };
                }
                else
                    Console.WriteLine("design: type " + ((Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg)dlg).pg_WallDesignAttribData.TypeStdEle + ", height " + ((Dormebex.FertigteileGUI.WallPanelGUI.WallPanelDlg)dlg).pg_WallDesignAttribData.HeightStdEle);
                string[] names = { "solid", "sandwich visible", "sandwich insulation", "sandwich hidden" };
                for (int i = 0; i < layers.Length; i++)
                    Console.WriteLine("layer " + names[i] + ": thickness " + layers[i].ThicknessOfLayer + ", name '" + layers[i].Name + "'");
                dlg.Dispose();
                return ret == (int)DialogResult.OK ? 0 : 1;
            }
        }
    }
}
