using System;
using System.Text;
using System.Windows.Forms;

using Dormebex.FertigteileGUI.Forms;
using Dormebex.FertigteileGUI.IxsaVex;
using Dormebex.FertigteileGUI.SteelProfileGUI;
using Dormebex.Interfaces;

namespace SteelProfileExports
{
    /// <summary>
    /// The dialog-thread workers that the entry points start, and the exchanges they need beside
    /// those of SteelProfile_Work.cs (0: native values into the dialog, 1: the dialog's values back).
    /// </summary>
    public partial class SteelProfile_Work
    {
        /// <summary>
        /// The page of 040's SteelProfileDlg that an entry point's dialog type stands for
        /// (Undefiniert: the dialog's default page, the whole wall).
        /// </summary>
        public static DialogType SteelProfileDlgType(DialogType exportType)
        {
            switch (exportType)
            {
                case DialogType.Dlg_Wall_SteelProfile: return DialogType.WALL;
                case DialogType.Dlg_Floor_SteelProfile: return DialogType.FLOOR;
                case DialogType.Dlg_Steelprofile_CalcRules: return DialogType.PROFILE;
                case DialogType.Dlg_Trimmer_CalcRules: return DialogType.OPENING;
                case DialogType.Dlg_SteelProfile_WallAnchors: return DialogType.ANCHOR;
                case DialogType.Dlg_SteelProfile_WallStiffening: return DialogType.REINFORCEMENT;
                case DialogType.Dlg_Floor_An2Other_CalcRules: return DialogType.ANCHORFLOORANCHOR;
                case DialogType.Dlg_EBT_Wallcalcrules: return DialogType.REGISTER;
                case DialogType.Dlg_Floor_AddBaseReinf_CalcRules: return DialogType.ADDITIONALREINF;
                case DialogType.Dlg_Wall_WallLayerAttributes: return DialogType.LAYERATTR;
                case DialogType.Dlg_Modi_SteelprofileAttributes_: return DialogType.Steelprofile_Modify;
                default: return DialogType.Undefiniert;
            }
        }

        /// <summary>The element type of 040's dialogs (wall or slab) for the host's element type.</summary>
        public static ElementType SteelProfileElementType(ElementType exportType)
        {
            switch (exportType)
            {
                case ElementType.FT_Wall:
                case ElementType.MT_BftWand:
                case ElementType.PRE_PLANT_WALL:
                    return ElementType.PRE_PLANT_WALL;
                case ElementType.FT_Floor:
                case ElementType.MT_BftDecke:
                case ElementType.PRE_PLANT_SLAB:
                    return ElementType.PRE_PLANT_SLAB;
                default:
                    return exportType;
            }
        }

        private static unsafe IWin32Window Owner()
        {
            return new WindowWrapper(m_pParameter == null ? null : m_pParameter->Window());
        }

        /// <summary>
        /// Worker of the steel-profile, trimmer, anchor, stiffening, base-reinforcement and layer
        /// entries: sets SteelProfileDlg's statics from the entry's dialog, element and precast type
        /// and the host's rectangle, fills the dialog's pages, shows it over the host's window and
        /// on OK writes the pages back.
        /// </summary>
        public static unsafe void __CallSteelProfileDlg()
        {
            try
            {
                DialogType dlgType = SteelProfileDlgType(m_pDlg_Type);
                SteelProfileDlg.DlgType = dlgType;
                SteelProfileDlg.elementtype = SteelProfileElementType(m_pElementType);
                SteelProfileDlg.fertigteiltype = m_pFertigteilType;
                if (m_pParameter != null)
                    SteelProfileDlg.SetDormerioRect(m_pParameter->m_left, m_pParameter->m_right, m_pParameter->m_top, m_pParameter->m_bottom);
                SteelProfileDlg pDlg = new SteelProfileDlg();
                SteelProfileDataExchange(pDlg, dlgType, 0);
                m_ReturnValue = (int)pDlg.ShowDialog(Owner());
                if (m_ReturnValue == (int)DialogResult.OK)
                    SteelProfileDataExchange(pDlg, dlgType, 1);
                pDlg.Dispose();
            }
            finally
            {
                m_autoEvent.Set();
            }
        }

        /// <summary>The exchanges of the pages that a SteelProfileDlg of the given type shows.</summary>
        public static unsafe void SteelProfileDataExchange(SteelProfileDlg pDlg, DialogType dlgType, int iken)
        {
            switch (dlgType)
            {
                case DialogType.PROFILE:
                    SteelProfileCalcRulesDataExchange(pDlg, iken);
                    break;
                case DialogType.OPENING:
                    TrimmerCalcRulesDataExchange(pDlg, iken);
                    break;
                case DialogType.ANCHOR:
                case DialogType.REINFORCEMENT:
                    WallStiffeningAnchorsCalcRulesDataExchange(pDlg, iken);
                    break;
                case DialogType.ANCHORFLOORANCHOR:
                    FloorAnchorsCalcRulesDataExchange(pDlg, iken);
                    break;
                case DialogType.ADDITIONALREINF:
                    AddBaseReinfCalcRulesDataExchange(pDlg, iken);
                    break;
                case DialogType.REGISTER:
                    WallStiffeningAnchorsCalcRulesDataExchange(pDlg, iken);
                    FloorAnchorsCalcRulesDataExchange(pDlg, iken);
                    break;
                case DialogType.LAYERATTR:
                    WallLayerAttributesDataExchange(pDlg, iken);
                    break;
                default:
                    SteelProfileCalcRulesDataExchange(pDlg, iken);
                    TrimmerCalcRulesDataExchange(pDlg, iken);
                    WallStiffeningAnchorsCalcRulesDataExchange(pDlg, iken);
                    FloorAnchorsCalcRulesDataExchange(pDlg, iken);
                    AddBaseReinfCalcRulesDataExchange(pDlg, iken);
                    WallLayerAttributesDataExchange(pDlg, iken);
                    break;
            }
        }

        /// <summary>
        /// Worker of the manual steel-profile entries: one profile (new or modified) in
        /// SteelprofileParamDlg; on OK the profile is written back.
        /// </summary>
        public static unsafe void __CallSteelProfileParamDlg()
        {
            try
            {
                SteelprofileParamDlg.DlgType = SteelProfileDlgType(m_pDlg_Type);
                SteelprofileParamDlg pDlg = new SteelprofileParamDlg();
                SteelprofileManuDataExchange(pDlg, 0);
                m_ReturnValue = (int)pDlg.ShowDialog(Owner());
                if (m_ReturnValue == (int)DialogResult.OK)
                    SteelprofileManuDataExchange(pDlg, 1);
                pDlg.Dispose();
            }
            finally
            {
                m_autoEvent.Set();
            }
        }

        /// <summary>
        /// Worker of CallBewRandReinfAttribsDlg: the opening-edge reinforcement of a component in
        /// BewRandReinfDlg; on OK the dialog's result is written back.
        /// </summary>
        public static unsafe void CallBewRandReinfDlg()
        {
            try
            {
                BewRandEinf_Data data = new BewRandEinf_Data((Dormebex.SyvoLix.EraTyp)m_ffBauteilData->m_Typ); // the host's orientation: its labels and picture
                data.PGBewRandEinf_Data.DialogUpdate = true; // the host's diameters and grades reach the lengths, as the dialog's own edits do
                FFBauteilParamDataExchange(data, 0);
                BewRandReinfDlg pDlg = new BewRandReinfDlg(data);
                m_ReturnValue = (int)pDlg.ShowDialog(Owner());
                if (m_ReturnValue == (int)DialogResult.OK)
                    FFBauteilParamDataExchange(pDlg.m_BewRandEinf_Data, 1);
                pDlg.Dispose();
            }
            finally
            {
                m_autoEvent.Set();
            }
        }

        /// <summary>
        /// Worker of CallManuAuswechsDlg: the manual trimmer in ManuAuswechsDlg; on OK the dialog's
        /// result is written back.
        /// </summary>
        public static unsafe void CallManuAuswechsDlg()
        {
            try
            {
                ManuAuswechsDlg pDlg = new ManuAuswechsDlg(null);
                ManuelAuswechslungDataExchange(pDlg, 0);
                m_ReturnValue = (int)pDlg.ShowDialog(Owner());
                if (m_ReturnValue == (int)DialogResult.OK)
                    ManuelAuswechslungDataExchange(pDlg, 1);
                pDlg.Dispose();
            }
            finally
            {
                m_autoEvent.Set();
            }
        }

        public static unsafe void TrimmerCalcRulesDataExchange(SteelProfileDlg pDlg, int iken)
        {
            NmFtTrimmerCalcRules* r = m_pTrimmerCalcRules;
            PG_Trimmer_Data d = pDlg.pg_TrimmData;
            if (r == null || d == null)
                return;
            if (iken == 0)
            {
                d.TrimmerType = (NmFtTrimmerType)r->m_TrimmerType;
                d.TrimmerForSpanDirection_SP = r->m_SpannrichtungProfil.Eintrag;
                d.TrimmerForSpanDirection_GIT = r->m_SpannrichtungGitter.Eintrag;
                d.LeftDisFromOpeningSpanDirection = r->m_AbstandLinksSpannrichtung;
                d.RightDisFromOpeningSpanDirection = r->m_AbstandRechtsSpannrichtung;
                d.TrimmerForSpanDirectionAnz = r->m_AnzahlSpannrichtung;
                d.AnchorLengthLeftSpanDirection = r->m_VerankerungLinksSpannrichtung;
                d.AnchorLengthRightSpanDirection = r->m_VerankerungRechtsSpannrichtung;
                d.AnchorageToBorder = (AnchorageToBorderTyp)r->m_VerankerungZumRand;
                d.TrimmerForCrossDirection_A_SP = r->m_QuerrichtungAProfil.Eintrag;
                d.TrimmerForCrossDirection_A_GIT = r->m_QuerrichtungAGitter.Eintrag;
                d.TrimmerForCrossDirection_A_EBT.Datei = r->m_QuerrichtungAEinbauteil.Datei;
                d.TrimmerForCrossDirection_A_EBT.Eintrag = r->m_QuerrichtungAEinbauteil.Eintrag;
                d.DisFromOpeningCrossDirection_A = r->m_AbstandQuerrichtungA;
                d.AnchorLengthLeftCrossDirection_A = r->m_VerankerungLinksQuerrichtungA;
                d.AnchorLengthRightCrossDirection_A = r->m_VerankerungRechtsQuerrichtungA;
                d.TrimmerForCrossDirection_B_SP = r->m_QuerrichtungBProfil.Eintrag;
                d.TrimmerForCrossDirection_B_GIT = r->m_QuerrichtungBGitter.Eintrag;
                d.TrimmerForCrossDirection_B_EBT.Datei = r->m_QuerrichtungBEinbauteil.Datei;
                d.TrimmerForCrossDirection_B_EBT.Eintrag = r->m_QuerrichtungBEinbauteil.Eintrag;
                d.DisFromOpeningCrossDirection_B = r->m_AbstandQuerrichtungB;
                d.AnchorLengthLeftCrossDirection_B = r->m_VerankerungLinksQuerrichtungB;
                d.AnchorLengthRightCrossDirection_B = r->m_VerankerungRechtsQuerrichtungB;
                d.TrimmerAddCrossDirection = r->m_ZusatzQuerrichtung.Eintrag;
                d.TrimmerAddCrossDirectionAnz = r->m_AnzahlZusatzQuerrichtung;
            }
            else
            {
                r->m_TrimmerType = (int)d.TrimmerType;
                r->m_SpannrichtungProfil.Eintrag = d.TrimmerForSpanDirection_SP;
                r->m_SpannrichtungGitter.Eintrag = d.TrimmerForSpanDirection_GIT;
                r->m_AbstandLinksSpannrichtung = d.LeftDisFromOpeningSpanDirection;
                r->m_AbstandRechtsSpannrichtung = d.RightDisFromOpeningSpanDirection;
                r->m_AnzahlSpannrichtung = d.TrimmerForSpanDirectionAnz;
                r->m_VerankerungLinksSpannrichtung = d.AnchorLengthLeftSpanDirection;
                r->m_VerankerungRechtsSpannrichtung = d.AnchorLengthRightSpanDirection;
                r->m_VerankerungZumRand = (int)d.AnchorageToBorder;
                r->m_QuerrichtungAProfil.Eintrag = d.TrimmerForCrossDirection_A_SP;
                r->m_QuerrichtungAGitter.Eintrag = d.TrimmerForCrossDirection_A_GIT;
                r->m_QuerrichtungAEinbauteil.Datei = d.TrimmerForCrossDirection_A_EBT.Datei;
                r->m_QuerrichtungAEinbauteil.Eintrag = d.TrimmerForCrossDirection_A_EBT.Eintrag;
                r->m_AbstandQuerrichtungA = d.DisFromOpeningCrossDirection_A;
                r->m_VerankerungLinksQuerrichtungA = d.AnchorLengthLeftCrossDirection_A;
                r->m_VerankerungRechtsQuerrichtungA = d.AnchorLengthRightCrossDirection_A;
                r->m_QuerrichtungBProfil.Eintrag = d.TrimmerForCrossDirection_B_SP;
                r->m_QuerrichtungBGitter.Eintrag = d.TrimmerForCrossDirection_B_GIT;
                r->m_QuerrichtungBEinbauteil.Datei = d.TrimmerForCrossDirection_B_EBT.Datei;
                r->m_QuerrichtungBEinbauteil.Eintrag = d.TrimmerForCrossDirection_B_EBT.Eintrag;
                r->m_AbstandQuerrichtungB = d.DisFromOpeningCrossDirection_B;
                r->m_VerankerungLinksQuerrichtungB = d.AnchorLengthLeftCrossDirection_B;
                r->m_VerankerungRechtsQuerrichtungB = d.AnchorLengthRightCrossDirection_B;
                r->m_ZusatzQuerrichtung.Eintrag = d.TrimmerAddCrossDirection;
                r->m_AnzahlZusatzQuerrichtung = d.TrimmerAddCrossDirectionAnz;
            }
        }

        public static unsafe void SteelprofileManuDataExchange(SteelprofileParamDlg pDlg, int iken)
        {
            NmFtSteelprofileManu* p = m_steelprofile;
            PG_SteelProfileParam_Data d = pDlg.pg_SteelProfParam;
            if (p == null || d == null)
                return;
            if (iken == 0)
            {
                d.Steelprofile = p->m_Steelprofil.Eintrag;
                d.MirrorProfiles = p->m_Spiegeln != 0;
                d.DoubleProfiles = p->m_Doppelt != 0;
                d.TurnProfile = (NmFtProfileKippen)p->m_Kippen;
            }
            else
            {
                p->m_Steelprofil.Eintrag = d.Steelprofile;
                p->m_Spiegeln = d.MirrorProfiles ? 1 : 0;
                p->m_Doppelt = d.DoubleProfiles ? 1 : 0;
                p->m_Kippen = (int)d.TurnProfile;
            }
        }

        public static unsafe void FFBauteilParamDataExchange(BewRandEinf_Data data, int iken)
        {
            NmFtFFBauteilParam* p = m_ffBauteilData;
            if (p == null || data == null || data.PGBewRandEinf_Data == null)
                return;
            PG_BewRandEinf_Data d = data.PGBewRandEinf_Data;
            if (iken == 0)
            {
                d.ConcreteGradeCatAddress = p->m_Betonguete.Eintrag;
                d.SteelGradeCatAddress = p->m_Stahlguete.Eintrag;
                d.G_durchmesser = p->m_G_Durchmesser;
                d.G_anzahl = p->m_G_Anzahl;
                d.G_betondeckung = p->m_G_Betondeckung;
                d.B1_durchmesser = p->m_B1_Durchmesser;
                d.B1_anzahl = p->m_B1_Anzahl;
                d.B2_typ = (Dormebex.SyvoLix.BuegelTyp)p->m_B2_Typ;
                d.B2_durchmesser = p->m_B2_Durchmesser;
                d.B2_abstand = p->m_B2_Abstand;
                d.B3_durchmesser = p->m_B3_Durchmesser;
                d.B3_anzahl = p->m_B3_Anzahl;
                for (int i = 0; i < 3 && i < d.tb_buegel.BetDeckungen.Count; i++)
                    d.tb_buegel.BetDeckungen[i] = p->m_Betondeckung_Buegel[i];
                for (int i = 0; i < 5 && i < d.tb_eisen.BetDeckungen.Count; i++)
                    d.tb_eisen.BetDeckungen[i] = p->m_Betondeckung_Eisen[i];
            }
            else
            {
                p->m_Typ = (int)d.Typ;
                p->m_Betonguete.Eintrag = d.ConcreteGradeCatAddress;
                p->m_Stahlguete.Eintrag = d.SteelGradeCatAddress;
                p->m_G_Durchmesser = d.G_durchmesser;
                p->m_G_Anzahl = d.G_anzahl;
                p->m_G_Betondeckung = d.G_betondeckung;
                p->m_B1_Durchmesser = d.B1_durchmesser;
                p->m_B1_Anzahl = d.B1_anzahl;
                p->m_B2_Typ = (int)d.B2_typ;
                p->m_B2_Durchmesser = d.B2_durchmesser;
                p->m_B2_Abstand = d.B2_abstand;
                p->m_B3_Durchmesser = d.B3_durchmesser;
                p->m_B3_Anzahl = d.B3_anzahl;
                for (int i = 0; i < 3 && i < d.tb_buegel.BetDeckungen.Count; i++)
                    p->m_Betondeckung_Buegel[i] = Convert.ToDouble(d.tb_buegel.BetDeckungen[i]);
                for (int i = 0; i < 5 && i < d.tb_eisen.BetDeckungen.Count; i++)
                    p->m_Betondeckung_Eisen[i] = Convert.ToDouble(d.tb_eisen.BetDeckungen[i]);
            }
        }

        /// <summary>
        /// Copies one layer's attributes between the native layer that m_FtLayer points at and the
        /// dialog's layer page (also 022's wall-panel layers).
        /// </summary>
        public static unsafe void WallLayerAttributes(PG_LayerAttrib_Data d, int iken)
        {
            NmFtWallLayerAttributes* p = (NmFtWallLayerAttributes*)m_FtLayer;
            if (p == null || d == null)
                return;
            if (iken == 0)
            {
                d.ElemTypeCat = p->m_ElementTypKatalog.Eintrag;
                d.Number = p->m_Nummer;
                d.Name = Text(p->m_Name);
                d.ProvidedByTheCustomer = p->m_BauseitsGestellt != 0;
                d.Material = Text(p->m_Material);
                d.ConcreteGradeCatAddress = p->m_Betonguete.Eintrag;
                d.ExpositionClass = Text(p->m_Expositionsklasse);
                d.ThicknessOfLayer = p->m_Dicke;
                d.SurfaceName = p->m_Oberflaeche.Eintrag;
                d.SurfaceUnVisibleName = p->m_OberflaecheUnsichtbar.Eintrag;
                d.ShorteningOfBottom = p->m_VerkuerzungUnten;
                d.ShorteningOfTop = p->m_VerkuerzungOben;
                d.SteelGradeCatAddress = p->m_Stahlguete.Eintrag;
                d.Steelprofile = p->m_Stahlprofil != 0;
                d.LatticeGirder = p->m_Gittertraeger != 0;
            }
            else
            {
                p->m_ElementTypKatalog.Eintrag = d.ElemTypeCat;
                p->m_Nummer = d.Number;
                Text(d.Name, p->m_Name, 32);
                p->m_BauseitsGestellt = d.ProvidedByTheCustomer ? 1 : 0;
                Text(d.Material, p->m_Material, 28);
                p->m_Betonguete.Eintrag = d.ConcreteGradeCatAddress;
                Text(d.ExpositionClass, p->m_Expositionsklasse, 20);
                p->m_Dicke = d.ThicknessOfLayer;
                p->m_Oberflaeche.Eintrag = d.SurfaceName;
                p->m_OberflaecheUnsichtbar.Eintrag = d.SurfaceUnVisibleName;
                p->m_VerkuerzungUnten = d.ShorteningOfBottom;
                p->m_VerkuerzungOben = d.ShorteningOfTop;
                p->m_Stahlguete.Eintrag = d.SteelGradeCatAddress;
                p->m_Stahlprofil = d.Steelprofile ? 1 : 0;
                p->m_Gittertraeger = d.LatticeGirder ? 1 : 0;
            }
        }

        /// <summary>
        /// Copies the opening reinforcement of one layer (manual trimmer) between the native layer
        /// and the dialog: whether it is made, and the near/far limits of the opening edges.
        /// </summary>
        public static unsafe void ManuelAuswechslungEinzelneDataExchange(PG_OpeningReinf_Data d, NmFtWallLayerAttributes* p, int iken)
        {
            if (p == null || d == null)
                return;
            if (iken == 0)
            {
                d.GenerateOpeningReinf = p->m_AuswechslungErzeugen != 0;
                d.BewRandAbstd_Data.NearFarLimitTOP = p->m_GrenzabstandOben;
                d.BewRandAbstd_Data.NearFarLimitBOTTOM = p->m_GrenzabstandUnten;
                d.BewRandAbstd_Data.NearFarLimitSIDE = p->m_GrenzabstandSeite;
            }
            else
            {
                p->m_AuswechslungErzeugen = d.GenerateOpeningReinf ? 1 : 0;
                p->m_GrenzabstandOben = d.BewRandAbstd_Data.NearFarLimitTOP;
                p->m_GrenzabstandUnten = d.BewRandAbstd_Data.NearFarLimitBOTTOM;
                p->m_GrenzabstandSeite = d.BewRandAbstd_Data.NearFarLimitSIDE;
            }
        }

        /// <summary>A native text field (ANSI, zero-terminated) as a string.</summary>
        private static unsafe string Text(sbyte* text)
        {
            return new string(text);
        }

        /// <summary>Writes a string into a native text field of the given size, cut and zero-terminated.</summary>
        private static unsafe void Text(string value, sbyte* text, int size)
        {
            byte[] bytes = Encoding.Default.GetBytes(value ?? "");
            int n = Math.Min(bytes.Length, size - 1);
            for (int i = 0; i < n; i++)
                text[i] = (sbyte)bytes[i];
            text[n] = 0;
        }
    }
}
