/*
 * Declares plain enumerations used as configuration choices in two namespaces. The only links
 * between members are explicit numeric values and layer aliases that reuse existing values.
 */
using System;

namespace Dormebex.FertigteileGUI.IxsaVex
{
    public enum NemNet_NmProdRichtArt
    {
        QuerZurSpannrichtung,
        ParallelZurSpannrichtung,
        AutomatischBerechnet
    }


    public enum NemNet_NmFtReinfType
    {
        Typ ,
        As 
    }
    public enum NemNet_NmGbewKonfBewKenner
    {
        Grundbewehrung,
        Optima
    }
    /// <summary>
    /// Variante_1 to Variante_3 take the values 0, 1 and 2. Manuell is pinned to 10, so the values
    /// 3 to 9 name no member.
    /// </summary>
    public enum NmTragerErmittlung
    {   Variante_1,
        Variante_2,
        Variante_3,
        Manuell = 10

    }

    /// <summary>
    /// Numbering starts at 1, so a zero-initialised field of this type holds no named member.
    /// </summary>
    public enum NmTragerVerteilung
    {
        lt_Werksdaten = 1,
        Abstd_fix = 2,
        RandAbstd_fix = 3,
        Variable = 4,
        Abstd_RandAbstd_fix = 5,

    }

    public enum NmWaLayer
    {
        unbestimmt,
        sichtbar,
        mitte,
        unsichtbar,
        // The same layers under the names 042 uses.
        wall_layer_sichtschale = sichtbar,
        wall_layer_daemmschale = mitte,
        wall_layer_unsichtschale = unsichtbar,
        nmWaSchale01 = sichtbar,
        nmWaDaemmung = mitte,
        nmWaSchale02 = unsichtbar
    }


    public enum NmWaReinforceModeGUI
    {
        nein,
        Single,
        Double,
    }
   
}

namespace Dormebex.FertigteileGUI.UserControls
{
    public enum AnsichtTyp
    {
        /// <summary>
        /// Explicit 0 here, then the remaining views count up to 8 in declaration order.
        /// </summary>
        ANSICHT_GRUNDRISS = 0,
        ANSICHT_LINKS_VORNE,
        ANSICHT_VORNE,
        ANSICHT_RECHTS_VORNE,

        ANSICHT_LINKS,
        ANSICHT_RECHTS,

        ANSICHT_LINKS_HINTEN,
        ANSICHT_HINTEN,
        ANSICHT_RECHTS_HINTEN


    }
}
