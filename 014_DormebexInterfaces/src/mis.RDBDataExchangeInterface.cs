namespace Dormebex.Interfaces
{
    /// <summary>
    /// Flags for standard-specific reinforcement behaviour; values run from zero without gaps so
    /// each member can index an array sized by RNC_LastNotUsed.
    /// </summary>
    public enum REINFNORM_CONDITION
    {
        RNC_CalculateHookLengthForSHookLikeForStirrup = 0,
        RNC_NoSpecialBendingRollerDiameterForHooks,
        RNC_Bamtec_ConsiderRule_1_3,
        RNC_Bamtec_CreateListInDrawing, //Only for localization
        RNC_UseSurfaceSetting,
        RNC_CheckZeroInPositionString,
        RNC_ChangeNumberIndex2LetterIndex,
        RNC_ApplyBritishTextSettings,
        RNC_UseSteelWhenDiameterUsedInSchema,
        RNC_UseSteelAlwaysInSchema,
        RNC_DiameterAndSteelTogetherInSectionPlacement,
        RNC_SpecialHandlingOfSIAHooks,
        RNC_StahlBiegeListeSchweiz,
        RNC_BiegeListeSchweiz,
        RNC_BiegeListeBiegeformTextSchweiz,
        RNC_SegmentLengthTextDoNotCheckSymetry,
        RNC_MeshNetherland,
        RNC_MeshInputHeightAlsoFor2D,
        RNC_InputBendingRollerDiameterAsValue,
        /// <summary>
        /// Must stay last: its value equals the count of real conditions, so new members go above
        /// it or arrays sized from it come up short.
        /// </summary>
        RNC_LastNotUsed,//To get a number for the array size.
        // Names used by 029 that the host list above lacks; they follow RNC_LastNotUsed, so no array sized by it reaches them.
        BiegeRollAlsFaktor = 20,
        BiegeRollGiltFuerHaken = 21,
        STIRRUP_IS_ANCHORED_BY_HOOK = 22,
    }

    public enum NA_BitmapSize
    {
        /// <summary>
        /// Negative sentinel sits outside the zero-based range, so it must be rejected before use
        /// as an index.
        /// </summary>
        eUnknownSize_Bitmap = -1,
        eSmallSize_Bitmap = 0,
        eNormalSize_Bitmap,
        eMediumSize_Bitmap,
        eBigSize_Bitmap,
        eBiggestSize_Bitmap,
        /// <summary>
        /// Count of real sizes, not a size itself; keep it last so it stays equal to the number of
        /// entries.
        /// </summary>
        eLastSize_Bitmap,
        // Name used by 005 for the 16x16 size; it follows eLastSize_Bitmap so the count stays as it is.
        BITMAP_16x16 = eSmallSize_Bitmap
    };

    /// <summary>
    /// Die Eisenarten 
    /// </summary>
    public enum NmBwEisenArt
    {
        NmBwEisenArt_Unbestimmt,
        NmBwEisenArt_Laengs,
        NmBwEisenArt_Quer,
        NmBwEisenArt_Zulage,
        NmBwEisenArt_Wechsel,
        NmBwEisenArt_Transport,
        NmBwEisenArt_Steg,
        NmBwEisenArt_Anschluss,
        NmBwEisenArt_Versatzschlaufe,
        NmBwEisenArt_Buegelzulage,
        NmBwEisenArt_AnschlEck,
        NmBwEisenArt_BuegelLaengsEisen,
        NmBwEisenArt_OptimaLaengs,
        NmBwEisenArt_OptimaQuer,
        NmBwEisenArt_OptimaZulage,
        NmBwEisenArt_OptimaLose,
        NmBwEisenArt_OptimaMontage,
        NmBwEisenArt_OptimaBuegelzulage,
        NmBwEisenArt_OptimaBuegelLaengsEisen,
        NmBwEisenArt_BereitsUebergeben,
        NmBwEisenArt_OptimaBuegelLaengsLose,
        NmBwEisenArt_CylarenBKLaengs,
        NmBwEisenArt_CylarenBKBuegel,
        NmBwEisenArt_FFBKRundLaengs,
        NmBwEisenArt_FFBKRundBuegel,
        NmBwEisenArt_OptimaLoseLaengs,
        NmBwEisenArt_OptimaLoseQuer,
    }

    /// <summary>
    /// Die Grundbiegeformen in BS-118 
    /// Vier Guppen: Schlanke gerade Stäbe,Schlanke abgekröpfte Stäbe, Bügel/Tonnenformen, Andere Formen
    /// </summary>
    public enum NmBwBiegeformTyp
    {
        BF_0,
        BF_1,
        BF_2,
        BF_3,
        BF_4,
        BF_5,
        BF_6,
        BF_7,
        BF_8,
        // The same shapes under the names the bending dialog (017) uses, in its order.
        Line = BF_0,
        VerticalAngle = BF_1,
        SlopingAngle = BF_2,
        Stirrup = BF_3,
        Opened = BF_4,
        JShape = BF_5,
        UShape = BF_6,
        S_Bend = BF_7,
        Sine = BF_8,
    }

    public enum VaTyp
    {
        uela,
        hala,
        hawi
    }

    /// <summary>
    /// Bemessung: Die Angabe des Eingabetyps für Versätze im SgvData
    /// </summary>
    public enum ValTyp
    {
        lb,
        lbd
    }
    /// <summary>
    /// Bemessung: Die Angabe des Yerbundbereichstyps 
    /// </summary>
    public enum ValVerbundbereich
    {
        /// <summary>
        /// Explicit values start at one, so the default zero of this enum matches no named member.
        /// </summary>
        I = 1,
        II = 2,
    }

    /// <summary>
    /// Das ERGO-Element gibt es im RDB nicht, da es eine Kombination aus Fertigteilwand und Ortbeton ist
    /// </summary>
    public enum NmFtElementType
    {
        /// <summary>
        /// Fixed numeric values are exchanged between modules, so members must never be renumbered;
        /// gaps are intentional groupings.
        /// </summary>
        NmFtElementType_Unbestimmt = 0,
        NmFtElementType_Decke = 1,
        NmFtElementType_Dach = 2,
        NmFtElementType_Balkon = 3,

        NmFtElementType_Wand_NiTrLiegend = 11, // Deckenplatte NT, liegend (10 cm)
        NmFtElementType_Wand_NiTrStehend = 12, // Deckenplatte NT, stehend (12 oder 20 cm)
        NmFtElementType_Wand_TragStehend = 13, // Deckenplatte Massiv/TA, stehend (12-40 cm)
        NmFtElementType_Wand_Planstein = 50, // Ersatzstäbe aus Modulen zusammengestellt
        NmFtElementType_Wata_Massiv = 60,
        NmFtElementType_Wata_Sandwich = 61,
        NmFtElementType_Wata_Sockel = 62,
        NmFtElementType_Wata_Vorsatz = 63,

        /// <summary>
        /// Used for walls that are not split into elements, although it is not a precast kind.
        /// </summary>
        NmFtElementType_keineElementierung = 99, // Ortbeton-Element (noch benötigt für die Berechnung von FT-Wanden, die nicht elementiert sind)
        // Names used by the dialog parts (013, 042) whose host values are not known here; they follow the values above.
        ELSATRA_FT_ELETYPE_ANGWA_STANDARD = NmFtElementType_Wata_Vorsatz, // 042's element dialog names its items (solid, sandwich, plinth, facing) by these
        ELSATRA_FT_ELETYPE_DEFAULT = NmFtElementType_Wata_Massiv,
        ELSATRA_FT_ELETYPE_DRIWA_STANDARD = NmFtElementType_Wata_Sockel,
        ELSATRA_FT_ELETYPE_WATA_STANDARD = NmFtElementType_Wata_Sandwich,
        NmFtProfilholzDeckenelement = 104,
        NmFtProfilholzRandelement = 105,
        NmFtSchale = 106,
        NmFtWandScheibe = 107,
        NmGT_SANDWICH_WALL_ELEMENT = NmFtElementType_Wata_Sandwich, // 042 and 022 name the wall-panel kinds 60-63 by these
        NmGT_SOLID_WALL_ELEMENT = NmFtElementType_Wata_Massiv,
        SOCKEL = NmFtElementType_Wata_Sockel,
        WallPanelMassiv = NmFtElementType_Wata_Massiv,
        WallPanelSandwich = NmFtElementType_Wata_Sandwich,
        WallPanelSockel = NmFtElementType_Wata_Sockel,
        WallPanelVorsatz = NmFtElementType_Wata_Vorsatz,
        eftp_TypSockelelement = NmFtElementType_Wata_Sockel,
        eftp_TypVorsatzelement = NmFtElementType_Wata_Vorsatz,
        eftp_TypWAMassiv = NmFtElementType_Wata_Massiv,
        eftp_TypWASandwich = NmFtElementType_Wata_Sandwich,
        ftBaseElem = NmFtElementType_Wata_Sockel,
        ftCurtainEle = NmFtElementType_Wata_Vorsatz,
        ftStanchion = NmFtElementType_Wata_Sandwich, // 042's built-in parts show the wall panels' group for these two: the sandwich and the solid panel
        ftWdormeRiok = NmFtElementType_Wata_Massiv,
    }

    public enum WallPanelDialogType
    {
        /// <summary>
        /// Explicit values are kept stable because the dialog type is exchanged as a number.
        /// </summary>
        WallDesignAttributes = 0,
        ElementParameter = 1,
        WallAbsturzHuelsen = 2,
        // Names used by 042 whose host values are not known here; they follow the values above.
        DlgType_Abstuerzung = WallAbsturzHuelsen, // 042's two dialogs name the host's three by these
        DlgType_Element = ElementParameter,
        DlgType_Teilung = WallDesignAttributes,
        NmFT_DIALOG_WALLPANEL_STD = WallDesignAttributes, // the standard dialog: the design attributes
        WallAbHuelsenDlg = WallAbsturzHuelsen,
        WallDesignDlg = WallDesignAttributes,
        WallParamDlg = ElementParameter,
    }

    /// <summary>
    /// Norm-Konstanten
    /// </summary>
    public enum REINFORCEMENT_STANDARD
    {
        /// <summary>
        /// Negative value marks no standard; real standards count from zero upward.
        /// </summary>
        RESO_NORM_KEINE = -1, //!< keine Norm
        RESO_NORM_DIN = 0,    //!< DIN 1045
        RESO_NORM_SIA,        //!< SIA 162
        RESO_NORM_OE,         //!< ÖNORM
        RESO_NORM_NF,         //!< NF A 35-020
        RESO_NORM_DIN_H,      //!< DIN 1045 für Hochbau
        RESO_NORM_BS,         //!< British Stahlbeton-Norm
        RESO_NORM_EC2,        //!< Euro Code 2
        RESO_NORM_EHE,        //!< EHE
        RESO_NORM_AS,         //!< AS 3600-2001, Australian Standard - Concrete Structures
        RESO_NORM_NEN,        //!< NEN 6720
        RESO_NORM_DIN_1,      //!< DIN 1045-1
        RESO_NORM_SNIP,      //!< SNiP
        RESO_NORM_SNIP2003,      //!< SNiP verion 2003
        /// <summary>
        /// Sentinel equal to the number of real standards; insert new standards above it and never
        /// reorder, since the implicit values shift.
        /// </summary>
        RESO_NORM_LASTNOTUSED

    };
}
