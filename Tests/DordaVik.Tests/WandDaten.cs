using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;

namespace DordaVik.Tests
{
    /// <summary>A small data class as the dialogs hand to the frame: one entry with two values.</summary>
    public class WandDaten : AllDataBaseClass
    {
        public WandDaten() { Masse = new WandMasse(); }

        [Browsable(true), PropertyOrder(1)]
        public WandMasse Masse { get; set; }
    }

    public class WandMasse : PG_BaseClass
    {
        [Browsable(true), PropertyOrder(1)]
        public double Breite { get; set; } = 2400;

        [Browsable(true), PropertyOrder(2), PropertyTextActive(SvgFileID = "Wand", ActiveTextID = "T_Name")]
        public string Name { get; set; } = "W1";
    }

    /// <summary>A data class whose one entry has two tab pages.</summary>
    public class WandSeiten : AllDataBaseClass
    {
        public WandSeiten() { Seiten = new WandSeitenTabs(); }

        [Browsable(true), PropertyOrder(1)]
        public WandSeitenTabs Seiten { get; set; }
    }

    public class WandSeitenTabs : PropertyTabPagesBaseClass
    {
        public WandSeitenTabs() { Innen = new WandMasse(); Aussen = new WandMasse(); }

        [Browsable(true), PropertyOrder(1)]
        public WandMasse Innen { get; set; }

        [Browsable(true), PropertyOrder(2)]
        public WandMasse Aussen { get; set; }
    }
}
