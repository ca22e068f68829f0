using System;

namespace Dormebex.SyvoLix
{
    /// <summary>
    /// Was ein Bauteil global setzen oder ersetzen kann. Flags: ein Bauteil meldet die Summe.
    /// </summary>
    [Flags]
    public enum EB
    {
        /// <summary>
        /// nichts setzbar, die Dialoge öffnen nicht
        /// </summary>
        NONE_AVAILABLE = 0,
        /// <summary>
        /// Bewehrung (Betondeckung)
        /// </summary>
        BewehSetzen = 1,
        /// <summary>
        /// Bügel (Durchmesser, Schenkellänge)
        /// </summary>
        BuegelSetzen = 2,
        /// <summary>
        /// Eisen (Durchmesser, Eisenanzahl)
        /// </summary>
        EisenSetzen = 4
    }

    /// <summary>
    /// Art eines Eisens
    /// </summary>
    public enum EisenTyp
    {
        GeradesEisen = 0,
        LangesEisen,
        Stabform,
        Frei,
        Bewehrungsbuegel,
        BUEGEL,
        GeschlossenerBuegel,
        UBuegel,
        UBuegelKApF,
        UBuegelUndRechteck,
        UBuegelWendel,
        Halbrund,
        KreisUndHeliX,
        EisenMantel,
        Querbewehrung,
        UmlaufendeBewehrung,
        Flaechenausdehnung,
        Flaechenbewehrung,
        MAT,
        AnkerplattenBewehrung,
        Abstandhalter,
        Wandabstandhalter,
        Foerderanker,
        MoniSeil,
        TStahl
    }

    /// <summary>
    /// Lage eines Eisens zur Schalung
    /// </summary>
    public enum EisenLage
    {
        /// <summary>
        /// betonseitig
        /// </summary>
        lrBetonSeite = 0,
        /// <summary>
        /// schalungsseitig
        /// </summary>
        lrSchalSeite
    }

    /// <summary>
    /// Einbauort
    /// </summary>
    public enum Einbauort
    {
        /// <summary>
        /// nicht angegeben
        /// </summary>
        NA = 0
    }

    /// <summary>
    /// Verankerungsart, so wie die Norm sie rechnet: gerade oder abgewinkelt, oder mit Haken.
    /// </summary>
    public enum eAnchorageType
    {
        /// <summary>
        /// gerader oder abgewinkelter Stab
        /// </summary>
        Angular = 0,
        /// <summary>
        /// Haken
        /// </summary>
        Hook = 1
    }

    /// <summary>
    /// Wozu die Palette gerade läuft
    /// </summary>
    public enum ActivityType
    {
        Read = 0,
        Write,
        Create,
        Creation,
        Modify,
        Modification,
        Search,
        Verformung,
        BendingShapeForPrebending
    }

    /// <summary>
    /// Formen der unteren Randeinfassung: A bis I, in der Reihenfolge der Bilder in
    /// EraUntereBewFormCtrl; die langen Namen sind dieselben Werte.
    /// </summary>
    public enum EraUntereBewForms
    {
        A = 0,
        B = 1,
        C = 2,
        D = 3,
        E = 4,
        F = 5,
        G = 6,
        H = 7,
        I = 8,
        Übliche_Bew = A,
        Ohne_Haken_links = B,
        Zur_Aufnahme_von_Biegung_und_Querkraft = C,
        mit_ohne_Unterkante_gerade = D,
        mit_erhöhtem_Gebrauchslastniveau = E,
        Ohne_Haken_links_mit_erhöhtem_Gebrauchslastniveau = F,
        für_höhere_Sicherheit_gg_Durchlochung = G,
        Zur_Aufnahme_von_Biegung_und_Querkraft2 = H,
        mit_ohne_Unterkante_gerade_2 = I
    }

    /// <summary>
    /// Formen der oberen Randeinfassung
    /// </summary>
    public enum EraObereBewForms
    {
        Übliche_Bew = 0,
        Ohne_Haken_links = 1,
        Zur_Aufnahme_von_Biegung_und_Querkraft = 2,
        keine_Bewehrung = 3
    }

    /// <summary>
    /// Bügelform der Randeinfassung
    /// </summary>
    public enum BuegelTyp
    {
        rechts_links_oben_unten = 0,
        beliebig,
        BUEGELTYP_RECHTERECK,
        BUEGELTYP_UEBERSTEIGEND
    }

    /// <summary>
    /// Lage der Randeinfassung
    /// </summary>
    public enum EraTyp
    {
        eEra_Hor = 0,
        eEra_Vert = 1,
        ERA_TYP_HORIZONTAL = eEra_Hor
    }

    /// <summary>
    /// Bühnenelemente oben
    /// </summary>
    public enum Buehnenelemente_oB
    {
        neutral = 0
    }
}
