using System;

namespace Dormebex.SyvoLix
{
    /// <summary>
    /// What a component can set or replace globally. Flags: a component reports the sum.
    /// </summary>
    [Flags]
    public enum EB
    {
        /// <summary>
        /// nothing can be set, the dialogs do not open
        /// </summary>
        NONE_AVAILABLE = 0,
        /// <summary>
        /// reinforcement (concrete cover)
        /// </summary>
        BewehSetzen = 1,
        /// <summary>
        /// stirrups (diameter, leg length)
        /// </summary>
        BuegelSetzen = 2,
        /// <summary>
        /// bars (diameter, number of bars)
        /// </summary>
        EisenSetzen = 4
    }

    /// <summary>
    /// Kind of a bar; the bar types of the bending-shape palette's list items (029's SaveBendingFormToUC)
    /// are the kinds its shapes give (PG_BewBaseForm_Data.EisenTyp)
    /// </summary>
    public enum EisenTyp
    {
        GeradesEisen = UBuegel,
        LangesEisen = 1,
        Stabform = Frei,
        Frei = 3,
        Bewehrungsbuegel = GeschlossenerBuegel,
        BUEGEL = 5,
        GeschlossenerBuegel,
        UBuegel,
        UBuegelKApF,
        UBuegelUndRechteck,
        UBuegelWendel,
        Halbrund,
        KreisUndHeliX,
        EisenMantel,
        Querbewehrung = UBuegelWendel,
        UmlaufendeBewehrung = KreisUndHeliX,
        Flaechenausdehnung = 16,
        Flaechenbewehrung = Flaechenausdehnung,
        MAT = 18,
        AnkerplattenBewehrung = UBuegelKApF,
        Abstandhalter = LangesEisen,
        Wandabstandhalter = UBuegelUndRechteck,
        Foerderanker = Halbrund,
        MoniSeil = 23,
        TStahl
    }

    /// <summary>
    /// Position of a bar relative to the formwork
    /// </summary>
    public enum EisenLage
    {
        /// <summary>
        /// on the concrete side
        /// </summary>
        lrBetonSeite = 0,
        /// <summary>
        /// on the formwork side
        /// </summary>
        lrSchalSeite
    }

    /// <summary>
    /// Place of installation
    /// </summary>
    public enum Einbauort
    {
        /// <summary>
        /// not given
        /// </summary>
        NA = 0
    }

    /// <summary>
    /// Kind of anchorage, as the norm computes it: straight or bent, or with a hook.
    /// </summary>
    public enum eAnchorageType
    {
        /// <summary>
        /// straight or bent bar
        /// </summary>
        Angular = 0,
        /// <summary>
        /// hook
        /// </summary>
        Hook = 1
    }

    /// <summary>
    /// What the palette is running for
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
    /// Shapes of the lower opening-edge reinforcement: A to I, in the order of the pictures in
    /// EraUntereBewFormCtrl; the long names are the same values.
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
    /// Shapes of the upper opening-edge reinforcement
    /// </summary>
    public enum EraObereBewForms
    {
        Übliche_Bew = 0,
        Ohne_Haken_links = 1,
        Zur_Aufnahme_von_Biegung_und_Querkraft = 2,
        keine_Bewehrung = 3
    }

    /// <summary>
    /// Stirrup shape of the opening-edge reinforcement
    /// </summary>
    public enum BuegelTyp
    {
        rechts_links_oben_unten = 0,
        beliebig,
        BUEGELTYP_RECHTERECK,
        BUEGELTYP_UEBERSTEIGEND
    }

    /// <summary>
    /// Position of the opening-edge reinforcement
    /// </summary>
    public enum EraTyp
    {
        eEra_Hor = 0,
        eEra_Vert = 1,
        ERA_TYP_HORIZONTAL = eEra_Hor
    }

    /// <summary>
    /// Platform elements at the top
    /// </summary>
    public enum Buehnenelemente_oB
    {
        neutral = 0
    }
}
