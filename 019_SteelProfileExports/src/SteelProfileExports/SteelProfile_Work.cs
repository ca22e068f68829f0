/*
 * Copies calculation settings between unmanaged rule structures, reached through static pointers,
 * and the managed data objects behind the steel profile dialogs, in both directions. Each exchange
 * method takes a direction flag: 0 fills the dialog data from the structure, and any other value
 * writes the dialog values back into the structure. All pointers are static and shared. They must
 * be set before an exchange runs, and a null pointer or a null dialog section makes the matching
 * block do nothing. Integer flags in the structures become bools on the way in and 1 or 0 on the
 * way out. Angle fields pass through NmGeAngleStructWrapper. Layer and manual exchanges hand each
 * section on to helper methods.
 */
using Dormebex.NemSteelProfile.SteelProfileWork;
using Dormebex.FertigteileGUI.Forms;
using Dormebex.DordaVik.UserControls;
using Dormebex.FertigteileGUI.SteelProfileGUI;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.Interfaces;
using System.Windows.Forms;
using System.Threading;
using Dormebex.FertigteileGUI.PG_Data;

namespace SteelProfileExports
{
    public partial class SteelProfile_Work
    {
        /// <summary>
        /// Every field is static, so one set of pointers and settings is shared by all callers in
        /// the process. Each pointer starts as null, and the exchange methods below skip a section
        /// while its pointer is still null.
        /// </summary>
        public static AutoResetEvent m_autoEvent = null;
        public static int m_ReturnValue = 0;
        public static unsafe NemGUIParameter* m_pParameter = null;
        public static unsafe NmFtSteelprofileCalcRules* m_pSteelprofileCalcRules = null;
        public static unsafe NmFtTrimmerCalcRules* m_pTrimmerCalcRules = null;
        public static unsafe NmFtWallStiffeningAnchorsCalcRules* m_pWallStiffeningAnchorsCalcRules = null;
        public static unsafe NmFtFloorAnchorsCalcRules* m_pFloorAnchorsCalcRules = null;
        public static unsafe NmGbAddBaseReinfCalcRules* m_pAddBaseReinfCalcRules = null;
        /// <summary>
        /// The three layer pointers with the suffixes _Auss, _Prof and _Inn pair with the dialog
        /// sections of the same suffix in WallLayerAttributesDataExchange, which handles them in
        /// that order.
        /// </summary>
        public static unsafe NmFtWallLayerAttributes* m_pWallLayerAttributes_Auss = null;
        public static unsafe NmFtWallLayerAttributes* m_pWallLayerAttributes_Prof = null;
        public static unsafe NmFtWallLayerAttributes* m_pWallLayerAttributes_Inn = null;
        /// <summary>
        /// Untyped pointer that WallLayerAttributesDataExchange sets to the layer structure being
        /// exchanged. After that method returns, it still points at the last layer it handled.
        /// </summary>
        public static unsafe void* m_FtLayer = null;
        public static DialogType m_pDlg_Type = DialogType.MAIN_DIALOG;
        public static ElementType m_pElementType = ElementType.NotDefined;
        public static FertigteilType m_pFertigteilType = FertigteilType.NmFtNichts;
        public static unsafe NmFtSteelprofileManu* m_steelprofile = null;
        public static unsafe NmFtFFBauteilParam* m_ffBauteilData = null;
        /// <summary>
        /// These three pointers pair with the massive, visible sandwich and non-visible sandwich
        /// sections used by ManuelAuswechslungDataExchange.
        /// </summary>
        public static unsafe NmFtWallLayerAttributes* m_pManuAuswechsMassiv = null;
        public static unsafe NmFtWallLayerAttributes* m_pManuAuswechsSandwitchSicht = null;
        public static unsafe NmFtWallLayerAttributes* m_pManuAuswechsSandwitchUnsicht = null;
        public static unsafe void* m_FtAuswechslung = null;
        /// <summary>
        /// Sets the five calc-rule pointers and the three wall layer pointers back to null, so
        /// later exchanges skip those sections until they are assigned again. Only the pointers are
        /// cleared; nothing they point to is released here. The other static fields, such as
        /// m_pParameter, m_FtLayer and the manual pointers, keep their values.
        /// </summary>
        public static unsafe void ClassesInit()
        {
            m_pSteelprofileCalcRules = null;
            m_pTrimmerCalcRules = null;
            m_pWallStiffeningAnchorsCalcRules = null;
            m_pFloorAnchorsCalcRules = null;
            m_pAddBaseReinfCalcRules = null;
            m_pWallLayerAttributes_Auss = null;
            m_pWallLayerAttributes_Prof = null;
            m_pWallLayerAttributes_Inn = null;
        }
        /// <summary>
        /// Exchanges the steel profile rules between m_pSteelprofileCalcRules and
        /// pDlg.pg_SteelProfData. pDlg itself must not be null, because it is dereferenced before
        /// any check.
        /// </summary>
        public static unsafe void SteelProfileCalcRulesDataExchange(SteelProfileDlg pDlg, int iken /*0: input  1: output*/)
        {
            bool doubleProfiles;
            bool doubleProfilesSet;
            PG_SteelProfile_Data _pData = null;
            // Only iken 0 reads from the structure. Every other value, not only 1, takes the
            // writing branch below.
            if(iken==0)
            {
                if((null!=m_pSteelprofileCalcRules) && (null!=pDlg.pg_SteelProfData))
                {
                    // For the three diameters only the Eintrag member of the entry is exchanged.
                    // Other members of those entries are left alone in both directions.
                    pDlg.pg_SteelProfData.SteelprofilEndEdge=m_pSteelprofileCalcRules->m_DurchmesserEndkante.Eintrag;
                    pDlg.pg_SteelProfData.SteelprofilInside=m_pSteelprofileCalcRules->m_DurchmesserInnen.Eintrag;
                    // The flag counts as set only when it equals exactly 1. A stored 2 shows as
                    // false, and writing back then turns it into 0.
                    doubleProfiles=(m_pSteelprofileCalcRules->m_AuchSteelProfileBeiBiegestaebenBeachten==1)?true:false;
                    pDlg.pg_SteelProfData.DoubleProfiles=doubleProfiles;
                    pDlg.pg_SteelProfData.Distance=m_pSteelprofileCalcRules->m_ProfileabstandBeiZweiProfile;
                    pDlg.pg_SteelProfData.SteelprofilEdge=m_pSteelprofileCalcRules->m_DurchmesserKante.Eintrag;
                    pDlg.pg_SteelProfData.RoundingOffValue=m_pSteelprofileCalcRules->m_Abrundungswert;
                    pDlg.pg_SteelProfData.ShorteningValue=m_pSteelprofileCalcRules->m_Kuerzungswert;
                    pDlg.pg_SteelProfData.MinimumLength=m_pSteelprofileCalcRules->m_MinimumLaenge;
                }
            }else
            {
                // The writing branch checks the pointer first and then the dialog section, so a
                // missing section leaves the structure unchanged.
                if(null!=m_pSteelprofileCalcRules)
                {
                    // _pData and pDlg.pg_SteelProfData refer to the same object, so the copies
                    // below read the same values whichever name they use.
                    _pData=pDlg.pg_SteelProfData;
                    if(null!=_pData)
                    {
                        m_pSteelprofileCalcRules->m_DurchmesserEndkante.Eintrag=_pData.SteelprofilEndEdge;
                        m_pSteelprofileCalcRules->m_DurchmesserInnen.Eintrag=pDlg.pg_SteelProfData.SteelprofilInside;
                        doubleProfilesSet = (pDlg.pg_SteelProfData.DoubleProfiles == true) ? true : false;
                        doubleProfiles = doubleProfilesSet;
                        // The bool goes back as 1 for true and 0 for false, which matches the == 1
                        // test of the reading branch.
                        m_pSteelprofileCalcRules->m_AuchSteelProfileBeiBiegestaebenBeachten = (int)((doubleProfiles) ? 1 : 0);
                        m_pSteelprofileCalcRules->m_ProfileabstandBeiZweiProfile=pDlg.pg_SteelProfData.Distance;
                        m_pSteelprofileCalcRules->m_DurchmesserKante.Eintrag=pDlg.pg_SteelProfData.SteelprofilEdge;
                        m_pSteelprofileCalcRules->m_Abrundungswert=pDlg.pg_SteelProfData.RoundingOffValue;
                        m_pSteelprofileCalcRules->m_Kuerzungswert=pDlg.pg_SteelProfData.ShorteningValue;
                        m_pSteelprofileCalcRules->m_MinimumLaenge=pDlg.pg_SteelProfData.MinimumLength;
                    }
                }
            }
        }
        /// <summary>
        /// Exchanges anchor and stiffening rules with m_pWallStiffeningAnchorsCalcRules. The anchor
        /// section (pg_AnchorData) and the stiffening section (pg_StiffData) are checked and copied
        /// independently, so either one can run without the other.
        /// </summary>
        public static unsafe void WallStiffeningAnchorsCalcRulesDataExchange(SteelProfileDlg pDlg, int iken)
        {
            PG_EBTStiffening_Data pStiffData=null;
            PG_EBTWallAnchor_Data pAnchorData=null;

            bool blocksLower;
            bool blocksUpper;

            ushort _bGrid;
            ushort _bDiv;
            int temp;
            if(iken==0)
            {                                
                // The reading branch needs both the structure and the anchor section. Lower-edge
                // values are copied first, then upper-edge values, and both follow the same
                // pattern.
                if ((null != m_pWallStiffeningAnchorsCalcRules) && (null!= pDlg.pg_AnchorData))
                {                    
                    // Casting the stored int to the enum does not check that the value is a
                    // defined member, so any number passes through unchanged.
                    pDlg.pg_AnchorData.KindOfAnchorLowerEdge = (NmFtWallAnchorType)m_pWallStiffeningAnchorsCalcRules->m_AnkerartUnten;
                    pDlg.pg_AnchorData.ConcretebarLowerEdge.Datei = m_pWallStiffeningAnchorsCalcRules->m_BetonstabUnten.Datei;
                    pDlg.pg_AnchorData.ConcretebarLowerEdge.Eintrag = m_pWallStiffeningAnchorsCalcRules->m_BetonstabUnten.Eintrag;
                    pDlg.pg_AnchorData.HeightOfConcretebarLowerEdge = m_pWallStiffeningAnchorsCalcRules->m_HoeheBetonstabUnten;
                    pDlg.pg_AnchorData.WidthOfConcretebarLowerEdge = m_pWallStiffeningAnchorsCalcRules->m_BreiteBetonstabUnten;
                    pDlg.pg_AnchorData.ConcreteblockLowerEdge.Datei = m_pWallStiffeningAnchorsCalcRules->m_BetonblockUnten.Datei;
                    pDlg.pg_AnchorData.ConcreteblockLowerEdge.Eintrag = m_pWallStiffeningAnchorsCalcRules->m_BetonblockUnten.Eintrag;
                    blocksLower = (m_pWallStiffeningAnchorsCalcRules->m_AnkerbloeckeBeiteidseitsAufzugsoeffnungenGeneriren == 1) ? true : false;
                    pDlg.pg_AnchorData.AddBlocksBothsidesOfLowerOpenings = blocksLower;
                    pDlg.pg_AnchorData.BlockDistanceLowerEdge = (NmFtWallAnchorblockDistance)m_pWallStiffeningAnchorsCalcRules->m_AbstandANKBlockeneuOrDivisorUnten;
                    // The divisor and grid fields both take the one stored value. For example, a
                    // stored 4 appears as 4 in both dialog fields.
                    pDlg.pg_AnchorData.BlockDistanceDivisorLowerEdge = m_pWallStiffeningAnchorsCalcRules->m_DivisorUntenUm;
                    pDlg.pg_AnchorData.BlockDistanceGridLowerEdge = m_pWallStiffeningAnchorsCalcRules->m_DivisorUntenUm;
                    pDlg.pg_AnchorData.MinDiffProfilesForBlockLowerEdge = m_pWallStiffeningAnchorsCalcRules->m_MinDiffProfBeiBloecken;
                    pDlg.pg_AnchorData.KindOfAnchorUpperEdge = (NmFtWallAnchorType)m_pWallStiffeningAnchorsCalcRules->m_AnkerartOben;
                    pDlg.pg_AnchorData.ConcretebarUpperEdge.Datei = m_pWallStiffeningAnchorsCalcRules->m_BetonstabOben.Datei;
                    pDlg.pg_AnchorData.ConcretebarUpperEdge.Eintrag = m_pWallStiffeningAnchorsCalcRules->m_BetonstabOben.Eintrag;
                    pDlg.pg_AnchorData.HeightOfConcretebarUpperEdge = m_pWallStiffeningAnchorsCalcRules->m_HoeheBetonstabOben;
                    pDlg.pg_AnchorData.WidthOfConcretebarUpperEdge = m_pWallStiffeningAnchorsCalcRules->m_BreiteBetonstabOben;
                    pDlg.pg_AnchorData.ConcreteblockUpperEdge.Datei = m_pWallStiffeningAnchorsCalcRules->m_BetonblockOben.Datei;
                    pDlg.pg_AnchorData.ConcreteblockUpperEdge.Eintrag = m_pWallStiffeningAnchorsCalcRules->m_BetonblockOben.Eintrag;
                    blocksUpper = (m_pWallStiffeningAnchorsCalcRules->m_AnkerbloeckeBeiteidseitsAufzugsoeffnungenGenerirenOben == 1) ? true : false;
                    pDlg.pg_AnchorData.AddBlocksBothsidesOfUpperOpenings = blocksUpper;
                    pDlg.pg_AnchorData.BlockDistanceUpperEdge = (NmFtWallAnchorblockDistance)m_pWallStiffeningAnchorsCalcRules->m_AbstandANKBlockeneuOrDivisorOben;
                    pDlg.pg_AnchorData.BlockDistanceDivisorUpperEdge = m_pWallStiffeningAnchorsCalcRules->m_DivisorObenUm;
                    pDlg.pg_AnchorData.BlockDistanceGridUpperEdge = m_pWallStiffeningAnchorsCalcRules->m_DivisorObenUm;
                    pDlg.pg_AnchorData.MinDiffProfilesForBlockUpperEdge = m_pWallStiffeningAnchorsCalcRules->m_MinDiffProfBeiBloekenOben;
                }
                // The stiffening section has its own null test, so it is filled even when
                // pg_AnchorData is null.
                if((null!=m_pWallStiffeningAnchorsCalcRules)&&(null!=pDlg.pg_StiffData))
                {
                    pDlg.pg_StiffData.Stiffeningband.Datei=m_pWallStiffeningAnchorsCalcRules->m_Aussteifungsband.Datei;
                    pDlg.pg_StiffData.Stiffeningband.Eintrag=m_pWallStiffeningAnchorsCalcRules->m_Aussteifungsband.Eintrag;
                    pDlg.pg_StiffData.WallHeightDivisor=m_pWallStiffeningAnchorsCalcRules->m_DivisorWandhoehe;
                    pDlg.pg_StiffData.CutFromOpeningwidth=m_pWallStiffeningAnchorsCalcRules->m_KuerzenUm;
                }
            }else
            {
                if(null!=m_pWallStiffeningAnchorsCalcRules)
                {
                    pAnchorData=pDlg.pg_AnchorData;
                    if(null!=pAnchorData)
                    {
                        // Enum values are stored back as plain ints, the reverse of the casts in
                        // the reading branch.
                        m_pWallStiffeningAnchorsCalcRules->m_AnkerartUnten=(int)pAnchorData.KindOfAnchorLowerEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonstabUnten.Datei=pDlg.pg_AnchorData.ConcretebarLowerEdge.Datei;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonstabUnten.Eintrag=pDlg.pg_AnchorData.ConcretebarLowerEdge.Eintrag;
                        m_pWallStiffeningAnchorsCalcRules->m_HoeheBetonstabUnten=pDlg.pg_AnchorData.HeightOfConcretebarLowerEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_BreiteBetonstabUnten=pDlg.pg_AnchorData.WidthOfConcretebarLowerEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonblockUnten.Datei=pDlg.pg_AnchorData.ConcreteblockLowerEdge.Datei;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonblockUnten.Eintrag=pDlg.pg_AnchorData.ConcreteblockLowerEdge.Eintrag;
                        blocksLower=pAnchorData.AddBlocksBothsidesOfLowerOpenings;
                        temp=(blocksLower)?1:0;
                        m_pWallStiffeningAnchorsCalcRules->m_AnkerbloeckeBeiteidseitsAufzugsoeffnungenGeneriren=temp;
                        m_pWallStiffeningAnchorsCalcRules->m_AbstandANKBlockeneuOrDivisorUnten=(int)pAnchorData.BlockDistanceLowerEdge;
                        // The block-distance value written just above decides which dialog field
                        // feeds the shared struct field. A value of 2 takes
                        // BlockDistanceDivisorLowerEdge, and any other value takes
                        // BlockDistanceGridLowerEdge. For example, with BlockDistanceLowerEdge at
                        // 2, divisor 5 and grid 300, m_DivisorUntenUm becomes 5.
                        if(m_pWallStiffeningAnchorsCalcRules->m_AbstandANKBlockeneuOrDivisorUnten == 2)
                        {
                            // The dialog value goes through a ushort cast before it is stored.
                            _bDiv=(ushort)pAnchorData.BlockDistanceDivisorLowerEdge;
                            m_pWallStiffeningAnchorsCalcRules->m_DivisorUntenUm=_bDiv;
                        }else
                        {
                            _bGrid=(ushort)pAnchorData.BlockDistanceGridLowerEdge;
                            m_pWallStiffeningAnchorsCalcRules->m_DivisorUntenUm=_bGrid;
                        }
                        m_pWallStiffeningAnchorsCalcRules->m_MinDiffProfBeiBloecken=pAnchorData.MinDiffProfilesForBlockLowerEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_AnkerartOben=(int)pAnchorData.KindOfAnchorUpperEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonstabOben.Datei=pAnchorData.ConcretebarUpperEdge.Datei;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonstabOben.Eintrag=pAnchorData.ConcretebarUpperEdge.Eintrag;
                        m_pWallStiffeningAnchorsCalcRules->m_HoeheBetonstabOben=pAnchorData.HeightOfConcretebarUpperEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_BreiteBetonstabOben=pAnchorData.WidthOfConcretebarUpperEdge;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonblockOben.Datei=pAnchorData.ConcreteblockUpperEdge.Datei;
                        m_pWallStiffeningAnchorsCalcRules->m_BetonblockOben.Eintrag=pAnchorData.ConcreteblockUpperEdge.Eintrag;
                        blocksUpper=pAnchorData.AddBlocksBothsidesOfUpperOpenings;
                        temp=(blocksUpper)?1:0;
                        m_pWallStiffeningAnchorsCalcRules->m_AnkerbloeckeBeiteidseitsAufzugsoeffnungenGenerirenOben=temp;
                        m_pWallStiffeningAnchorsCalcRules->m_AbstandANKBlockeneuOrDivisorOben=(int)pAnchorData.BlockDistanceUpperEdge;
                        // Same choice for the upper edge: 2 stores BlockDistanceDivisorUpperEdge
                        // in m_DivisorObenUm, and any other value stores
                        // BlockDistanceGridUpperEdge.
                        if(m_pWallStiffeningAnchorsCalcRules->m_AbstandANKBlockeneuOrDivisorOben == 2)
                        {
                            _bDiv=(ushort)pAnchorData.BlockDistanceDivisorUpperEdge;
                            m_pWallStiffeningAnchorsCalcRules->m_DivisorObenUm=_bDiv;
                        }else
                        {
                            _bGrid=(ushort)pAnchorData.BlockDistanceGridUpperEdge;
                            m_pWallStiffeningAnchorsCalcRules->m_DivisorObenUm=_bGrid;
                        }
                        m_pWallStiffeningAnchorsCalcRules->m_MinDiffProfBeiBloekenOben=pAnchorData.MinDiffProfilesForBlockUpperEdge;
                    }
                }
                // The pointer is tested again so that the stiffening values are written even when
                // the anchor section was null and skipped.
                if(null!=m_pWallStiffeningAnchorsCalcRules)
                {
                    pStiffData=pDlg.pg_StiffData;
                    if(null!=pStiffData)
                    {
                        m_pWallStiffeningAnchorsCalcRules->m_Aussteifungsband.Datei=pStiffData.Stiffeningband.Datei;
                        m_pWallStiffeningAnchorsCalcRules->m_Aussteifungsband.Eintrag=pDlg.pg_StiffData.Stiffeningband.Eintrag;
                        // WallHeightDivisor goes through a ushort cast before it lands in
                        // m_DivisorWandhoehe.
                        _bDiv=(ushort)pDlg.pg_StiffData.WallHeightDivisor;
                        m_pWallStiffeningAnchorsCalcRules->m_DivisorWandhoehe=_bDiv;
                        m_pWallStiffeningAnchorsCalcRules->m_KuerzenUm=pDlg.pg_StiffData.CutFromOpeningwidth;

                    }
                }
            }
        }
        /// <summary>
        /// Exchanges the floor anchor rules with m_pFloorAnchorsCalcRules. The element entry copies
        /// both Datei and Eintrag, and the construction angle is converted through
        /// NmGeAngleStructWrapper.
        /// </summary>
        public static unsafe void FloorAnchorsCalcRulesDataExchange(SteelProfileDlg pDlg, int iken)
        {
            PG_EBTFloorAnchor_Data pData=null;

            if(iken==0)
            {
                if((null!=m_pFloorAnchorsCalcRules)&&(null!=pDlg.pg_FloorAnchorData))
                {
                    pDlg.pg_FloorAnchorData.AnchorElement.Datei=m_pFloorAnchorsCalcRules->m_Ankerelement.Datei;
                    pDlg.pg_FloorAnchorData.AnchorElement.Eintrag=m_pFloorAnchorsCalcRules->m_Ankerelement.Eintrag;
                    // A wrapper is built over the address of the angle field inside the unmanaged
                    // structure, and its Grad value is what the dialog receives.
                    pDlg.pg_FloorAnchorData.AngleForConstruction=new NmGeAngleStructWrapper(&m_pFloorAnchorsCalcRules->m_AngleForConstruction).Grad;
                    pDlg.pg_FloorAnchorData.DistanceForConstruction=m_pFloorAnchorsCalcRules->m_DistanceForConstruction;
                    pDlg.pg_FloorAnchorData.MinimumEdgeDistance=m_pFloorAnchorsCalcRules->m_MinimalUfKantenabstand;
                }
            }else
            {
                if(null!=m_pFloorAnchorsCalcRules)
                {
                    pData=pDlg.pg_FloorAnchorData;
                    if(null!=pData)
                    {
                        m_pFloorAnchorsCalcRules->m_Ankerelement.Datei=pDlg.pg_FloorAnchorData.AnchorElement.Datei;
                        m_pFloorAnchorsCalcRules->m_Ankerelement.Eintrag=pDlg.pg_FloorAnchorData.AnchorElement.Eintrag;
                        // A wrapper is built from the dialog's angle value, and CopyData writes it
                        // into the angle field of the structure.
                        new NmGeAngleStructWrapper(pDlg.pg_FloorAnchorData.AngleForConstruction).CopyData(&m_pFloorAnchorsCalcRules->m_AngleForConstruction);
                        m_pFloorAnchorsCalcRules->m_DistanceForConstruction=pDlg.pg_FloorAnchorData.DistanceForConstruction;
                        m_pFloorAnchorsCalcRules->m_MinimalUfKantenabstand=pDlg.pg_FloorAnchorData.MinimumEdgeDistance;
                    }
                }
            }
        }
        /// <summary>
        /// Exchanges the additional base reinforcement rules with m_pAddBaseReinfCalcRules, using
        /// the same null checks and direction flag as the other calc-rule exchanges.
        /// </summary>
        public static unsafe void AddBaseReinfCalcRulesDataExchange(SteelProfileDlg pDlg, int iken)
        {
            PG_AddBaseReinf_Data _pData=null;
            if(iken==0)
            {
                if((null!=m_pAddBaseReinfCalcRules)&&(null!=pDlg.pg_AddBaseReinfData))
                {
                    // For the three diameters only the Eintrag member of the entry is exchanged.
                    // Lengths are copied as plain values.
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEndEdgeDiameter=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEndEdge_Diameter.Eintrag;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEndEdgeMinLength=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEndEdge_MinLenght;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEndEdgeBendingLength=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEndEdge_Bendinglenght;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeDiameter=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEdge_Diameter.Eintrag;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeMinLength=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEdge_MinLenght;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeBendingLength=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEdge_Bendinglenght;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileInsideDiameter=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileInside_Diameter.Eintrag;
                    pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileInsideLength=m_pAddBaseReinfCalcRules->m_BSK_SteelprofileInside_minMinLength;
                }
            }else
            {
                if(null!=m_pAddBaseReinfCalcRules)
                {
                    _pData=pDlg.pg_AddBaseReinfData;
                    if(null!=_pData)
                    {
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEndEdge_Diameter.Eintrag=_pData.CircularBeamSteelprofileEndEdgeDiameter;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEndEdge_MinLenght=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEndEdgeMinLength;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEndEdge_Bendinglenght=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEndEdgeBendingLength;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEdge_Diameter.Eintrag=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeDiameter;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEdge_MinLenght=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeMinLength;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileEdge_Bendinglenght=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileEdgeBendingLength;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileInside_Diameter.Eintrag=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileInsideDiameter;
                        m_pAddBaseReinfCalcRules->m_BSK_SteelprofileInside_minMinLength=pDlg.pg_AddBaseReinfData.CircularBeamSteelprofileInsideLength;
                    }
                }
            }
        }
        /// <summary>
        /// Exchanges one bending shape between a dialog data object and an NmBwBiegeform structure.
        /// Neither argument is checked for null, so both must be valid for either direction.
        /// </summary>
        public static unsafe void BendingDataExchange(Dormebex.SyvoLix.PG_Data.PG_Bending_Data pDlgBendingData, NmBwBiegeform* bendingData, int iken /*0: input  1: output*/)
        {
            // lang is always true, so each comparison with it below just yields the dialog bool
            // itself.
            bool lang=true;
            int temp;
            if(iken==0)
            {
                // The stored int is cast to NmBwBiegeformTyp without any range check.
                pDlgBendingData.Typ=(NmBwBiegeformTyp)bendingData->Typ;
                pDlgBendingData.Laenge_a=bendingData->Laenge_a;
                pDlgBendingData.Laenge_b=bendingData->Laenge_b;
                pDlgBendingData.Laenge_c=bendingData->Laenge_c;
                pDlgBendingData.Laenge_d=bendingData->Laenge_d;
                pDlgBendingData.Laenge_e=bendingData->Laenge_e;
                pDlgBendingData.Laenge_f=bendingData->Laenge_f;
                pDlgBendingData.Laenge_g=bendingData->Laenge_g;
                pDlgBendingData.Laenge_h=bendingData->Laenge_h;
                // Each length flag counts as set only when it equals exactly 1.
                bool flagAD=((bendingData->Flag_Laenge_a_d==1)?true:false);
                pDlgBendingData.Laenge_a_d=flagAD;
                bool flagBE=((bendingData->Flag_Laenge_b_e==1)?true:false);
                pDlgBendingData.Laenge_b_e=flagBE;
                bool flagCD=((bendingData->Flag_Laenge_c_d==1)?true:false);
                pDlgBendingData.Laenge_c_d=flagCD;
                bool flagDE=((bendingData->Flag_Laenge_d_e==1)?true:false);
                pDlgBendingData.Laenge_d_e=flagDE;
                bool flagED=((bendingData->Flag_Laenge_e_d==1)?true:false);
                pDlgBendingData.Laenge_e_d=flagED;
                bool flagFE=((bendingData->Flag_Laenge_f_e==1)?true:false);
                pDlgBendingData.Laenge_f_e=flagFE;
                bool flagGD=((bendingData->Flag_Laenge_g_d==1)?true:false);
                pDlgBendingData.Laenge_g_d=flagGD;
                bool flagHE=((bendingData->Flag_Laenge_h_e==1)?true:false);
                pDlgBendingData.Laenge_h_e=flagHE;
                // A new wrapper is created for each angle on every reading pass, each one built
                // over the address of the matching field in the structure.
                pDlgBendingData.Winkel_1=new NmGeAngleStructWrapper(&bendingData->Winkel_1);
                pDlgBendingData.Winkel_2=new NmGeAngleStructWrapper(&bendingData->Winkel_2);
                pDlgBendingData.Winkel_3=new NmGeAngleStructWrapper(&bendingData->Winkel_3);
                // Any non-zero hook count shows as Hathaken true. A stored count of 2 therefore
                // comes back as 1 after a round trip.
                bool hasHook=((bendingData->AnzahlHaken!=0)?true:false);
                pDlgBendingData.Hathaken=hasHook;
                pDlgBendingData.Hakenlaenge=bendingData->Hakenlaenge;
                pDlgBendingData.Hakenwinkel=new NmGeAngleStructWrapper(&bendingData->Hakenwinkel);
            }else
            {
                bendingData->Typ=(int)pDlgBendingData.Typ;
                bendingData->Laenge_a=pDlgBendingData.Laenge_a;
                bendingData->Laenge_b=pDlgBendingData.Laenge_b;
                bendingData->Laenge_c=pDlgBendingData.Laenge_c;
                bendingData->Laenge_d=pDlgBendingData.Laenge_d;
                bendingData->Laenge_e=pDlgBendingData.Laenge_e;
                bendingData->Laenge_f=pDlgBendingData.Laenge_f;
                bendingData->Laenge_g=pDlgBendingData.Laenge_g;
                bendingData->Laenge_h=pDlgBendingData.Laenge_h;
                // Each length flag is stored as 1 when the dialog bool is true and 0 otherwise.
                temp=(pDlgBendingData.Laenge_a_d==lang)?1:0;
                bendingData->Flag_Laenge_a_d=temp;
                temp=(pDlgBendingData.Laenge_b_e==lang)?1:0;
                bendingData->Flag_Laenge_b_e=temp;
                temp=(pDlgBendingData.Laenge_c_d==lang)?1:0;
                bendingData->Flag_Laenge_c_d=temp;
                temp=(pDlgBendingData.Laenge_d_e==lang)?1:0;
                bendingData->Flag_Laenge_d_e=temp;
                temp=(pDlgBendingData.Laenge_e_d==lang)?1:0;
                bendingData->Flag_Laenge_e_d=temp;
                temp=(pDlgBendingData.Laenge_f_e==lang)?1:0;
                bendingData->Flag_Laenge_f_e=temp;
                temp=(pDlgBendingData.Laenge_g_d==lang)?1:0;
                bendingData->Flag_Laenge_g_d=temp;
                temp=(pDlgBendingData.Laenge_h_e==lang)?1:0;
                bendingData->Flag_Laenge_h_e=temp;
                // CopyData is called on the dialog's angle wrappers, so Winkel_1 to Winkel_3 and
                // Hakenwinkel must already be set, for example by an earlier reading pass.
                pDlgBendingData.Winkel_1.CopyData(&bendingData->Winkel_1);
                pDlgBendingData.Winkel_2.CopyData(&bendingData->Winkel_2);
                pDlgBendingData.Winkel_3.CopyData(&bendingData->Winkel_3);
                // The hook count is reduced to 1 or 0 depending on Hathaken. Hakenlaenge is copied
                // independently of it.
                temp=(pDlgBendingData.Hathaken==lang)?1:0;
                bendingData->AnzahlHaken=temp;
                bendingData->Hakenlaenge=pDlgBendingData.Hakenlaenge;
                pDlgBendingData.Hakenwinkel.CopyData(&bendingData->Hakenwinkel);
            }
        }
        /// <summary>
        /// Exchanges the fixed diameter and spacing settings with an NmGbFixEisPara structure. Only
        /// the managed object is checked for null; FixEisPara is dereferenced unchecked in both
        /// directions.
        /// </summary>
        public static unsafe void DurchmAbstdExchange(PG_DurchmAbstdFix_Data DurchmAbstdFix, NmGbFixEisPara* FixEisPara, int iken)
        {
            if(null!=DurchmAbstdFix)
            {
                if(iken==0)
                {
                    bool dFix;                                                            
                        // Unlike the == 1 tests elsewhere, any non-zero value counts as true here.
                        // A stored 2 shows as true and is written back as 1.
                        dFix=FixEisPara->D_Fix==0?false:true;                        
                        DurchmAbstdFix.D_Fix=dFix;
                    bool aFix;                        
                        aFix=FixEisPara->A_Fix==0?false:true;
                        DurchmAbstdFix.A_Fix=aFix;
                    // D1_Fix.Eintrag is read through a uint pointer to that field, and the value
                    // is copied into D1_Fix of the dialog data.
                    uint* tempUint=&FixEisPara->D1_Fix.Eintrag;
                    DurchmAbstdFix.D1_Fix=(uint)*tempUint;
                    DurchmAbstdFix.A1_Fix=FixEisPara->A1_Fix;
                }else
                {
                    // Both bools are stored as 1 or 0, and the diameter entry and spacing are
                    // copied back as they are.
                    FixEisPara->D_Fix=(DurchmAbstdFix.D_Fix==true)?1:0;
                    FixEisPara->A_Fix=(DurchmAbstdFix.A_Fix==true)?1:0;
                    FixEisPara->D1_Fix.Eintrag=DurchmAbstdFix.D1_Fix;
                    FixEisPara->A1_Fix=DurchmAbstdFix.A1_Fix;
                }
            }
        }
        /// <summary>
        /// Hands each wall layer whose pointer and dialog section are both set to
        /// WallLayerAttributes, in the order _Auss, _Prof, _Inn. The layer structure is not passed
        /// as an argument. Instead m_FtLayer is pointed at it just before each call, so this
        /// assignment must stay ahead of the call.
        /// </summary>
        public static unsafe void WallLayerAttributesDataExchange(SteelProfileDlg pDlg, int iken /*0: input  1: output*/)
        {
            if ((null != m_pWallLayerAttributes_Auss) && (null != pDlg.pg_LayerAttrib_Data_Auss))
            {
                // After all three blocks, m_FtLayer holds the last layer that was handled, or
                // keeps its earlier value if every block was skipped.
                m_FtLayer=(void*)m_pWallLayerAttributes_Auss;
                WallLayerAttributes(pDlg.pg_LayerAttrib_Data_Auss,iken);
            }
            if((null!=m_pWallLayerAttributes_Prof) && (null != pDlg.pg_LayerAttrib_Data_Prof))
            {
                m_FtLayer=(void*)m_pWallLayerAttributes_Prof;
                WallLayerAttributes(pDlg.pg_LayerAttrib_Data_Prof,iken);
            }
            if((null!=m_pWallLayerAttributes_Inn) && (null != pDlg.pg_LayerAttrib_Data_Inn))
            {
                m_FtLayer=(void*)m_pWallLayerAttributes_Inn;
                WallLayerAttributes(pDlg.pg_LayerAttrib_Data_Inn,iken);
            }
        }
        /// <summary>
        /// Hands each manual section whose pointer is set to
        /// ManuelAuswechslungEinzelneDataExchange, passing the pointer directly together with the
        /// direction flag.
        /// </summary>
        public static unsafe void ManuelAuswechslungDataExchange(ManuAuswechsDlg pDlg, int iken)
        {
            // The pointer test runs first, and && stops there when the pointer is null. Once a
            // pointer is set, pDlg.m_Data must be a ManuAuswechs_Data: for any other type the
            // as-cast yields null, and the member access throws a NullReferenceException.
            if ((null != m_pManuAuswechsMassiv) && (null != (pDlg.m_Data as ManuAuswechs_Data).Massiv_Data))
            {
                ManuelAuswechslungEinzelneDataExchange((pDlg.m_Data as ManuAuswechs_Data).Massiv_Data, m_pManuAuswechsMassiv, iken);
            }
            // Both sandwich sections reach their data through Sandwich_Data, which must be
            // non-null whenever either sandwich pointer is set.
            if ((null != m_pManuAuswechsSandwitchSicht) && (null != (pDlg.m_Data as ManuAuswechs_Data).Sandwich_Data.SichtSchaleAuswechslung))
            {
                ManuelAuswechslungEinzelneDataExchange((pDlg.m_Data as ManuAuswechs_Data).Sandwich_Data.SichtSchaleAuswechslung, m_pManuAuswechsSandwitchSicht, iken);
            }
            if ((null != m_pManuAuswechsSandwitchUnsicht) && (null != (pDlg.m_Data as ManuAuswechs_Data).Sandwich_Data.UnsichtSchaleAuswechslung))
            {
                ManuelAuswechslungEinzelneDataExchange((pDlg.m_Data as ManuAuswechs_Data).Sandwich_Data.UnsichtSchaleAuswechslung, m_pManuAuswechsSandwitchUnsicht, iken);
            }
        }
    }
}
