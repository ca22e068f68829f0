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
    };
}
