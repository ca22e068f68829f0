namespace Dormebex.SyvoLix
{
    /// <summary>
    /// Bewehrungshersteller
    /// </summary>
    public enum Hersteller
    {
        /// <summary>
        /// Extern
        /// </summary>
        Extern,

        /// <summary>
        /// Werk
        /// </summary>
        Werk
,
        /// <summary>
        /// Biegestahl (028, 029)
        /// </summary>
        BST
    }

    /// <summary>
    /// Bewehrungslieferant
    /// </summary>
    public enum Lieferant
    {
        /// <summary>
        /// Extern
        /// </summary>
        Extern,

        /// <summary>
        /// Werk
        /// </summary>
        Werk
,
        /// <summary>
        /// Biegestahl (029)
        /// </summary>
        BST
    }

    /// <summary>
    /// Verfügbarkeit
    /// </summary>
    public enum Verfugbarkeit
    {
        /// <summary>
        /// Lagerware
        /// </summary>
        Lagerware,
        /// <summary>
        /// Spezialbewehrung
        /// </summary>
        Spezialbewehrung
,
        /// <summary>
        /// nicht angegeben (029)
        /// </summary>
        NA
    }

    /// <summary>
    /// Projektion
    /// </summary>
    public enum Projektion
    {
        /// <summary>
        /// Positive X-Richtung
        /// </summary>
        X,
        /// <summary>
        /// Positive Y-Richtung
        /// </summary>
        Y,
        /// <summary>
        /// Positive Z-Richtung
        /// </summary>
        Z,
        /// <summary>
        /// Negative X-Richtung
        /// </summary>
        neg_X,
        /// <summary>
        /// Negative Y-Richtung
        /// </summary>
        neg_Y,
        /// <summary>
        /// Negative Z-Richtung
        /// </summary>
        neg_Z,
        /// <summary>
        /// Ansicht
        /// </summary>
        Ansicht
,
        // Views and planes of the bending-shape palette (028, 029); appended so the values above stay.
        Front,
        Right,
        Left,
        Rear,
        Top,
        Bottom,
        XY,
        XZ,
        YX,
        YZ,
        ZX,
        ZY,
        /// <summary>
        /// Darunter
        /// </summary>
        Darunter
    }

    /// <summary>
    /// Art des Bügelhakens
    /// </summary>
    public enum HookType
    {
        /// <summary>
        /// Bügelhaken
        /// </summary>
        Buegelhaken = 1,
        /// <summary>
        /// Bügelhaken mit Winkelhaken
        /// </summary>
        BuegelMitWinkelhaken,
        /// <summary>
        /// Verankerungshaken
        /// </summary>
        Verankerungshaken
,
        // Hook kinds of the bending-shape palette (029).
        Standard,
        hook,
        angular,
        rectangular

    }

    /// <summary>
    /// Art des geschlossenen Bügels
    /// </summary>
    public enum GeschlossenerBuegelTyp
    {
        /// <summary>
        /// Bügel
        /// </summary>
        Bugel = 0,
        /// <summary>
        /// Stützenbügel
        /// </summary>
        Stutzenbugel,
        /// <summary>
        /// Torsionsbügel
        /// </summary>
        Torsionsnbugel,
        /// <summary>
        /// Rautenbügel
        /// </summary>
        Rautenbugel
    }

    /// <summary>
    /// Referenzlinienart
    /// </summary>
    public enum RefLineType
    {
        /// <summary>
        /// Linie auf der linken Seite
        /// </summary>
        Left,
        /// <summary>
        /// Linie in der Mitte
        /// </summary>
        Middle,
        /// <summary>
        /// Linie auf der rechten Seite
        /// </summary>
        Right
    }

    /// <summary>
    /// Schenkelbeschriftung
    /// </summary>
    public enum SchenkelBeschriftung
    {
        /// <summary>
        /// Aussenmaß-Addieren
        /// </summary>
        Aussen_Addieren,
        /// <summary>
        /// Achsmaß-Addieren
        /// </summary>
        Achs_Addieren,
        /// <summary>
        /// Innenmaß-Addieren
        /// </summary>
        Innen_Addieren,
        /// <summary>
        /// Aussenmaß-Berechnen
        /// </summary>
        Aussen_Berechnen,
        /// <summary>
        /// Achsmaß-Berechnen
        /// </summary>
        Achs_Berechnen
    }

    /// <summary>
    /// Schenkelbesonderheit
    /// </summary>
    public enum SchBesch
    {
        /// <summary>
        /// Außenmaße
        /// </summary>
        Außenmaße,
        /// <summary>
        /// Achsmaße
        /// </summary>
        Achsmaße,
        /// <summary>
        /// Innenmaße
        /// </summary>
        Innenmaße
    }

    /// <summary>
    /// Wert der Rundung
    /// </summary>
    public enum ValRunden
    {        
        /// <summary>
        /// 0.1 cm
        /// </summary>
        _0_1_cm,
        /// <summary>
        /// 0.5 cm
        /// </summary>
        _0_5_cm,
        /// <summary>
        /// 1.0 cm
        /// </summary>
        _1_0_cm,
        /// <summary>
        /// 5.0 cm
        /// </summary>
        _5_0_cm,
        /// <summary>
        /// 10 cm
        /// </summary>
        _10_cm
    }

    ///<summary>
    /// Der Länge Typ aus Control 3.25
    /// </summary>
    public enum Val_LaengeTyp
    {

        /// <summary>
        /// Normale geschnitten
        /// </summary>
        L0,

        /// <summary>
        /// Bügellänge
        /// </summary>
        L1,

        /// <summary>
        /// Innermaß
        /// </summary>
        L2,

        /// <summary>
        /// Schenkellänge
        /// </summary>
        L3,

        /// <summary>
        /// Tangentiallänge
        /// </summary>
        LU
,

        /// <summary>
        /// Übergreifungslänge
        /// </summary>
        UEBERGREIFUNG 

    }
    /// <summary>
    /// Verankerungslage
    /// </summary>
    public enum VerankerungsLage
    {
        /// <summary>
        /// beidseitig
        /// </summary>
        beiseitig = 0,
        /// <summary>
        /// am Anfang
        /// </summary>
        Anfang,
        /// <summary>
        /// am Ende
        /// </summary>
        Ende
,
        // Anchorage positions of the bending-shape palette (029).
        Aussen,
        Oben,
        Unten,
        VerankerungsLage_Keine,
        VerankerungsLage_Linksverankerung,
        VerankerungsLage_Rechtsverankerung,
        verankert,
        verankert1,
        verankert2

    }

    
    /// <summary>
    /// ValElelement Beziehung
    /// </summary>
    public enum ValElBeziehung
    {
        /// <summary>
        /// Beziehung zur Schenkellänge
        /// </summary>
        schenkellaenge = 0,
        /// <summary>
        /// Beziehung zu Elementen außerhalb des Bügels
        /// </summary>
        ausserhalbElem,
        /// <summary>
        /// Beziehung zu Elementen auf dem Bügel
        /// </summary>
        aufElem
    }

}
