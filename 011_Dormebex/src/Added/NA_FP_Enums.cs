// Enums the FEM slab palette uses and no file holds; members as the code names them, values in
// the order of its lists (the host passes them as int).
using System.ComponentModel;

namespace Dormebex.NemAll_FemPlatte
{
    public enum NA_FP_Norm_Enum { DIN_1045, DIN_1045_1, B_4700, EC2 }

    /// <summary>Element codes as the palette's menu numbers (1-17) give them.</summary>
    public enum NA_FP_Element_Type_Enum
    {
        Platte = 1, Wand, Stuetze, Unterzug, Bruestung, Aussparung, Dickenb, Bettungsb, Bewehrung,
        Tragrichtung, ZwangsObject, Net, Punktlast = 14, Linienlast, Flaechenlast, Templast
    }

    /// <summary>Image keys of the point-index buttons (plus and minus of the grid's image list).</summary>
    public enum NA_FP_Creator_Enum { INGUI_INDEX_INC = 1, INGUI_INDEX_DEC = 2 }

    /// <summary>Image keys of the grid's button list: 3 dots, plus, minus.</summary>
    public enum Item_Buttons { CursorPlus = 1, CursorMinus = 2, eButton3 = 3 }

    /// <summary>Image key of the three-dot button, as an int for AddButton.</summary>
    public static class ButtonKind { public const int More = 3; }

    /// <summary>Image keys for AddButton: three dots, plus, minus.</summary>
    public static class UITypeEditorExButtonStyle
    {
        public const int UpSpinButton = 1;
        public const int DownSpinButton = 2;
        public const int Normal = 3;
    }

    /// <summary>Property_Edit_EventArgs.m_ButtonPart of the point-index buttons: 1 up, 2 down.</summary>
    public enum ButtonPart { UP = 1, DOWN = 2 }

    [TypeConverter(typeof(NA_FP_Stuetze_Form_Converter))]
    public enum NA_FP_Stuetze_Form_Enum { Kreis, Rechteck, Hohl_Rechteck, Hohl_Kreis }
    public enum NA_FP_Unterzug_Art_Enum { Unterzug, Ueberzug }
    [TypeConverter(typeof(NA_FP_Bruestung_Art_Converter))]
    public enum NA_FP_Bruestung_Art_Enum { Tragent, Aufgesetzt, Vorgehangt }
    [TypeConverter(typeof(NA_FP_Bewehrung_Lage_Converter))]
    public enum NA_FP_Bewehrung_Lage_Enum { Unten, Oben }
    [TypeConverter(typeof(NA_FP_Bewehrung_Art_Converter))]
    public enum NA_FP_Bewehrung_Art_Enum { Matte, Stabstahl }
    [TypeConverter(typeof(NA_FP_Netz_Erg_Converter))]
    public enum NA_FP_Netz_Erg_Enum { Mittelp, Knoten }

    /// <summary>Bearing kinds: free, rigid, computed, given spring value.</summary>
    [TypeConverter(typeof(NA_FP_Lagerb_Count_Converter))]
    public enum NA_FP_Lagerb_Count_Enum { Frei, Starr, Berechnen, Manual }
    /// <summary>As NA_FP_Lagerb_Count_Enum without Berechnen; the same numbers.</summary>
    [TypeConverter(typeof(NA_FP_Lagerb_Count_Converter_NoCompute))]
    public enum NA_FP_Lagerb_Count_Enum_NoCompute { Frei = 0, Starr = 1, Manual = 3 }

    public enum NA_FP_Material_Type_Enum { Stahlbeton, Mauerwerk, Stahl, Holz }
    public enum NA_FP_Material_Beton_Enum
    {
        B_15, B_25, B_35, B_45, B_55,
        C_12_15, C_16_20, C_20_25, C_25_30, C_30_37, C_35_45, C_40_50, C_45_55, C_50_60, C_55_67, C_60_75,
        B_20, B_30, B_40, B_50, B_60
    }
    public enum NA_FP_Material_Betonstahl_Enum
    {
        Bst_1, Bst_3, Bst_4, Bst_420_SA, Bst_500_SA, Bst_500_MA, Bst_500_SB, Bst_500_MB, Bst_450_SE,
        Bst_220, Bst_420, Bst_500, Bst_550, Bst_600, FeB22k, FeB32k, FeB38k, FeB44k
    }
    public enum NA_FP_Material_Stahl_Enum { S_235, S_335, StE_460, StE_690 }
    public enum NA_FP_Material_HolzNorm_Enum { DIN_1052, DIN_1052_A1 }
    public enum NA_FP_Material_HolzTyp_Enum
    {
        NH_I, NH_II, NH_III, BSH_I, BSH_II, LH_A, LH_B, LH_C,
        HH_S_7, NH_S_10, NH_S_13, NH_MS_7, NH_MS_10, NH_MS_13, NH_MS_17, BS_11, BS_14, BS_16, BS_18, BS_14e, BS_16e, BS_18e
    }
    public enum NA_FP_Material_MwTyp_Enum { nachTabelle, nachEignung, Rezept }
    public enum NA_FP_Material_MwArt_Enum
    {
        Mauerziegel, Kalksandsteine, Porenbetonsteine, Leichtbetonsteine, Normalbetonsteine, Huettensteine, Porotone
    }
    public enum NA_FP_Material_MwSorte_Enum
    {
        MZ, HLZ, HLZ_L, LLz, LLp, KS, KSL, KS_Bl, KS_Hbl, PB, PP, Hbl, V, Vbl, Hbn, Vbn, Vn, Tbn, HSV, HSL, HSHbl,
        Plan_T12, Plan_T14, Block_T14, Plan_T16, Plan_T16EB, Block_T16, Plan_T, ZWP_Plan_T, Keller_Plan_T, Block_T,
        Block_TE, ZWP_Block_T, Block_T12, Block_T16EB, HLz_Block_T, GWZ_T, Gitter_GZ, HLz_SX, HLzL_SX
    }
    public enum NA_FP_Material_MwFestigkeit_Enum { F_2, F_4, F_6, F_8, F_12, F_20, F_28, F_36, F_48, F_60 }
    public enum NA_FP_Material_MwMFestigkeit_Enum
    {
        MF_1, MF_1_2, MF_1_4, MF_1_7, MF_2, MF_2_5, MF_3, MF_3_5, MF_4, MF_4_5, MF_5, MF_5_5, MF_6, MF_7, MF_9,
        MF_11, MF_13, MF_16, MF_20, MF_25
    }
    public enum NA_FP_Material_MwRohdichte_Enum
    {
        R_0_35, R_0_4, R_0_45, R_0_5, R_0_55, R_0_6, R_0_65, R_0_7, R_0_75, R_0_8, R_0_9, R_1, R_1_2, R_1_4, R_1_6,
        R_1_8, R_2, R_2_2, R_2_4
    }
    public enum NA_FP_Material_MwMoertel_Enum { I, II, IIA, III, IIIA, DM, LM21, LM36 }
}
