namespace Dormebex.Interfaces
{
    /// <summary>
    /// Zu verwendende Tabelle im Allgemeinen (Wird für  Positionsnummern-Properties verwendet)
    /// </summary>
    public enum DialogType : int
    {
    /// <summary>
    /// Tabelle für Wand (Alle) in PropertyPalette
    /// </summary>
        Wall_All_Dlg		= 0,
    /// <summary>
    /// Tabelle für Decke (Alle) in PropertyPalette
    /// </summary>
        Floor_All_Dlg		= 1,
    /// <summary>
    /// Tabelle für Trägerprofil in PropertyPalette
    /// </summary>
        Steelprofile_Dlg	= 2,
    /// <summary>
    /// Tabelle für Abfangung in PropertyPalette
    /// </summary>
        Trimmer_Dlg		 	= 3,
    /// <summary>
    /// Tabelle für Wandanker in PropertyPalette
    /// </summary>
        WallAnchors_Dlg 	= 4,
    /// <summary>
    /// Tabelle für Wandausbildung in PropertyPalette
    /// </summary>
        WallStiffening_Dlg	= 5,
    /// <summary>
    /// Tabelle für Deckenanker in PropertyPalette
    /// </summary>
        FloorAnchors_Dlg	= 6,
    /// <summary>
    /// Tabelle für Einbauteile in PropertyPalette
    /// </summary>
        Einbauteile_Dlg	=7,
    /// <summary>
    /// Tabelle für zusätzliche Bewehrung in PropertyPalette
    /// </summary>
        ZusatzBew_Dlg		=8,
    /// <summary>
    /// Tabelle für Schichtlängen in PropertyPalette
    /// </summary>
        WallLayerAtt = 9,
    /// <summary>
    /// Tabelle für Stahlstützen Erzeugung
    /// </summary>
        StellProfileManu_Dlg = 10,
    /// <summary>
    /// Tabelle für Stahlstützen Modify
    /// </summary>
        StellProfileModi_Dlg = 11,
        // Names used by the dialog parts (019, 040) whose host values are not known here; they follow the values above.
        ADDITIONALREINF = 12,
        ANCHOR = 13,
        ANCHORFLOORANCHOR = 14,
        DT_EBT_PARAM = REGISTER, // 040's tree names the dialog's pages by these four
        DT_OTHER_SHELL_TYPES = LAYERATTR,
        DT_Steelprofile = WALL,
        DT_Steelprofile_OnCreate = FLOOR,
        Dlg_EBT_Wallcalcrules = 19,
        Dlg_Floor_AddBaseReinf_CalcRules = 20,
        Dlg_Floor_An2Other_CalcRules = 21,
        Dlg_Floor_SteelProfile = 22,
        Dlg_Manu_SteelprofileAttributes = 23,
        Dlg_Modi_SteelprofileAttributes_ = 24,
        Dlg_SteelProfile_WallAnchors = 25,
        Dlg_SteelProfile_WallStiffening = 26,
        Dlg_Steelprofile_CalcRules = 27,
        Dlg_Trimmer_CalcRules = 28,
        Dlg_Wall_SteelProfile = 29,
        Dlg_Wall_WallLayerAttributes = 30,
        FLOOR = 31,
        Fert_Anschlagschiene = 32,
        LAYERATTR = 33,
        MAIN_DIALOG = 34,
        NMGraFormEin = 35,
        OPENING = 36,
        PROFILE = 37,
        REGISTER = 38,
        REINFORCEMENT = 39,
        Steelprofile_Modify = 40,
        Undefiniert = 41,
        WALL = 42,
    };

    /// <summary>
    /// Elementtype
    /// </summary>
    public enum ElementType : int
    {
    /// <summary>
    /// Elementtype unbestimmt
    /// </summary>
        Unbestimmt = 0, 
    /// <summary>
    /// Elementtype Typologisch 14020
    /// </summary>
        MT_BftDecke = 14020,
    /// <summary>
    /// Elementtype Typologisch 14030
    /// </summary>
        MT_BftWand = 14030,
        // Names used by the dialog parts (019, 040, 042) whose host values are not known here; they follow the values above.
        BEARBPALETTE_WallPanelElement = 14031,
        ELSATRA_FT_WALLPLATE = 14032,
        ET_FLOOR = PRE_PLANT_SLAB, // 040's tree names the dialog's element types by these two
        ET_WALL = PRE_PLANT_WALL,
        FT_Floor = 14035,
        FT_Wall = 14036,
        NotDefined = 14037,
        PRE_PLANT_SLAB = 14038,
        PRE_PLANT_WALL = 14039,
    };

    /// <summary>
    /// Fertigteiltype
    /// </summary>
    public enum FertigteilType : int
    {
    /// <summary>
    /// Fertigteiltype unbestimmt
    /// </summary>
        Unbestimmt = 0, 
    /// <summary>
    /// Fertigteiltype Typologisch 14021
    /// </summary>
        MT_Elementdecke = 14021,
    /// <summary>
    /// Fertigteiltype Typologisch 14022
    /// </summary>
        MT_Hohldiele = 14022,
    /// <summary>
    /// Fertigteiltype Typologisch 14023
    /// </summary>
        MT_Spannbetonhohldiele = 14023,
    /// <summary>
    /// Fertigteiltype Typologisch 14024
    /// </summary>
        MT_Massivdecke = 14024,
    /// <summary>
    /// Fertigteiltype Typologisch 14025
    /// </summary>
        MT_Porenbetondecke = 14025,
    /// <summary>
    /// Fertigteiltype Typologisch 14026
    /// </summary>
        MT_Ziegeldecke = 14026,
    /// <summary>
    /// Fertigteiltype Typologisch 14027
    /// </summary>
        MT_Bubbledecke = 14027,
    /// <summary>
    /// Fertigteiltype Typologisch 14028
    /// </summary>
        MT_Stahlprofildecke = 14028,
    /// <summary>
    /// Fertigteiltype Typologisch 14029
    /// </summary>
        MT_Porenbetonelement = 14029,
    /// <summary>
    /// Fertigteiltype Typologisch 14031
    /// </summary>
        MT_Doppelwand = 14031,
    /// <summary>
    /// Fertigteiltype Typologisch 14032
    /// </summary>
        MT_Massivwand = 14032,
    /// <summary>
    /// Fertigteiltype Typologisch 14033
    /// </summary>
        MT_Ziegelwand = 14033,
    /// <summary>
    /// Fertigteiltype Typologisch 14034
    /// </summary>
        MT_Porenbetonwand = 14034,
    /// <summary>
    /// Fertigteiltype Typologisch 14035
    /// </summary>
        MT_Stahlprofilwand = 14035,
    /// <summary>
    /// Fertigteiltype Typologisch 14098
    /// </summary>
        MT_Wandtafel = 14098,
        // Names used by the dialog parts (013, 019, 040, 042) whose host values are not known here; they follow the values above.
        ELEMENT_F_OEFF = 14099,
        ELEMENT_F_OENB = 14100,
        ELEMENT_W_OEFF = 14101,
        ELEMENT_W_OENB = 14102,
        FT_DECKENELEMENT = 14103,
        FertigteilTyp_Stahlbeton = 14104,
        NmFtNichts = 14105,
        ProfilholzFT = 14106,
        WallPanelCP = 14107,
        WandFT = 14108,
        ft_Flaeche = 14109,
        ft_GebaeudeTrennwand = 14110,
        ft_Liftschacht = 14111,
        ft_Traeger = 14112,
    };
}
