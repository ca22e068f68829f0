/*
 * Defines wall panel tree entries numbered from zero in declaration order, closed by a final
 * member.
 */
using Dormebex.FertigteileGUI.BaseGUI;
using Dormebex.NemPropertyItems;


namespace Dormebex.FertigteileGUI.WallPanelGUI
{
    public enum WallPanelTreeItems : int
    {
        Allgemein,
        Wandtafel_Massiv,
        Wandtafel_Sandwich,
        Wandtafel_Sandwich_SichtbareSchale,
        Wandtafel_Sandwich_DaemSchale,
        Wandtafel_Sandwich_UnsichtbareSchale,
        Sockelelement,
        Vorsatzelement,
        Einbauteile,

        /// <summary>
        /// Its value is 9, the count of the members above it.
        /// </summary>
        letzt_index
    };
}
