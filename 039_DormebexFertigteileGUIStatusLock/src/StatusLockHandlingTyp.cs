/*
 * Defines the identifiers shared by the status-lock handling GUI: tree items, positioning status
 * codes, locking types and display modes. The status codes are grouped by stage into numeric
 * ranges, which are noted beside the values. NemNETDarstellung values reach NemAll_Fertigteile as
 * integers through PG_Display_Data.
 */
namespace Dormebex.FertigteileGUI.StatusLockHandlingGUI
{
    
    #region "Item-Identifier des Containerbaums"
    /// <summary>
    /// ItemIdentifiers des Containerbaums der FertigteileGUI.
    /// </summary>
    public enum StatusLockHandling_TreeItems
    {
        Aendern = 0,
        Abgleich,
        Darstellung,
        /// <summary>
        /// letzt_index comes after the items and equals 3, the number of items before it.
        /// </summary>
        letzt_index
    };
    #endregion

    #region "Postionierungsstatus-Identifier (NemNetStatusType)"
    /// <summary>
    /// Identifier fuer Positionierungsstatus
    /// </summary>
    public enum NemNetStatusType
    {
        /// <summary>
        /// unbestimmt
        /// </summary>
        NmFtStatusType_Unbestimmt = 0,
        /// <summary>
        /// noch nicht produzierbar
        /// </summary>
        NmFtStatusType_MSA_NichtPoduzierbar = 1, //!< >= 1 && < 10
        /// <summary>
        /// Each range comment names the band that a code belongs to. For example, 12 lies in 10 to
        /// 19 with the other Gittertraeger codes, and 251 lies in 200 to 299.
        /// </summary>
        NmFtStatusType_MSA_MitLoseeisen = 2, //!< >= 1 && < 10       
        NmFtStatusType_Gittertraeger_unzulaessig = 11, //!< >= 10 && < 20
        NmFtStatusType_Gittertraeger_zulaessig = 12, //!< >= 10 && < 20
        NmFtStatusType_Grundbewehrung_unzulaessig = 21, //!< >= 20 && < 30
        NmFtStatusType_Grundbewehrung_zulaessig = 22, //!< >= 20 && < 30
        NmFtStatusType_AutoEinbauteile_unzulaessig = 101, //!< >= 100 && < 200
        NmFtStatusType_AutoEinbauteile_zulaessig = 102, //!< >= 100 && < 200
        NmFtStatusType_Geometrie_unzulaessig = 210, //!< >= 200 && < 300
        NmFtStatusType_Geometrie_zulaessig = 220, //!< >= 200 && < 300
        NmFtStatusType_Statik_unzulaessig_fehlender_Auflagerbedingungen = 230, //!< >= 200 && < 300
        NmFtStatusType_Statik_unzulaessig = 250, //!< >= 200 && < 300
        NmFtStatusType_Statik_zulaessig_Bewehrung_ermittelt = 251, //!< >= 200 && < 300
        NmFtStatusType_Schub_unzulaessig = 260, //!< >= 200 && < 300
        NmFtStatusType_Schub_zulaessig = 261, //!< >= 200 && < 300
        NmFtStatusType_Statik_manuell_zulaessig = 280, //!< >= 200 && < 300
        NmFtStatusType_Statik_zulaessig = 290, //!< >= 200 && < 300
        /// <summary>
        /// 510 and 520 carry no range comment; 530 is marked as lying from 520 up to 590, and 590
        /// stands alone.
        /// </summary>
        NmFtStatusType_Verpositioniert = 510,
        NmFtStatusType_Gestapelt = 520,
        NmFtStatusType_Elementplan_erstellt = 530, //!< >= 520 && < 590
        NmFtStatusType_DatenanProduktion_abgegeben = 590, //!< 590
        // definite Abweicher
        NmFtStatusType_Abrechnungspositionsverknuepfung_fehlend = 610,
        NmFtStatusType_Verlademassebestaetigung_fehlend = 620,
        NmFtStatusType_Produktionsmassebestaetigung_fehlend = 630
        
    };
    #endregion

    #region "Locking-Status-Identifier (NemNETLockingType)"
    /// <summary>
    /// Identifier fuer LockingType
    /// </summary>
    public enum NemNETLockingType
    {
        NmFtLockingType_None = 0,
        NmFtLockingType_Geometry = 1,
        NmFtLockingType_Attributes = 2,
        /// <summary>
        /// The values are not bit flags: combining Geometry and Attributes gives 3, not All's 9.
        /// </summary>
        NmFtLockingType_All = 9
    };
    #endregion

    #region "Darstellungs-Identifier (NemNETDarstellung)"
    /// <summary>
    /// Identifier fuer Darstellungsarten
    /// </summary>
    public enum NemNETDarstellung
    {
        /// <summary>
        /// PG_Display_Data casts these values to int, so 0 and 1 are the numbers passed on.
        /// </summary>
        keine_Darstellung = 0, //<! keine Darstellung
        locking_Darstellung = 1, //<! Locking-Darstellung
                
    };
    #endregion
}
