/*
 * Groups two opening-reinforcement data objects, one for the visible shell and one for the other
 * shell. Each appears as its own grid entry with its own SVG image. Both constructors set the same
 * favourites file extension and create both child objects, so neither property is null after
 * construction. The copy constructor passes each of orig's child objects to a new
 * PG_OpeningReinf_Data, so the copy does not share child instances with orig.
 */
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.FertigteileGUI.IxsaVex;

namespace Dormebex.FertigteileGUI.PG_Data
{
    [GlobalizedTypeAttribute(BaseName = "IxsaVexStringTable")]
    public class Sandwich_ManuAuswechs_Data : Dormebex.DordaVik.PG_Data.PropertyTabPagesBaseClass
    {
        public Sandwich_ManuAuswechs_Data()
        {
            this.FavoritFileExtension =
                Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLSANDWITCHTRIMDATA_EXT;

            m_SichtSchaleAuswechslung = new PG_OpeningReinf_Data();
            m_UnsichtSchaleAuswechslung = new PG_OpeningReinf_Data();
        }

        /// <summary>
        /// orig is dereferenced immediately, so passing null fails here.
        /// </summary>
        public Sandwich_ManuAuswechs_Data(Sandwich_ManuAuswechs_Data orig)
        {
            this.FavoritFileExtension =
                Dormebex.DordaVik.PG_Data.AllDataBaseClass.WALLSANDWITCHTRIMDATA_EXT;

            m_SichtSchaleAuswechslung = new PG_OpeningReinf_Data(orig.SichtSchaleAuswechslung);
            m_UnsichtSchaleAuswechslung = new PG_OpeningReinf_Data(orig.UnsichtSchaleAuswechslung);
        }

        PG_OpeningReinf_Data m_SichtSchaleAuswechslung;
        /// <summary>
        /// The order values 1 and 3 place the visible shell before the other shell.
        /// </summary>
        [PropertyOrderAttribute(1)]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_SCHALE_SICHTBAR")]
        [System.ComponentModel.Browsable(true)]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH_SICHT")]
        public PG_OpeningReinf_Data SichtSchaleAuswechslung
        {
            get { return m_SichtSchaleAuswechslung;}
            // The setter replaces the instance outright and accepts any value, including null.
            set { m_SichtSchaleAuswechslung = value; }
        }

        PG_OpeningReinf_Data m_UnsichtSchaleAuswechslung;
        [System.ComponentModel.Browsable(true)]
        [PropertyOrderAttribute(3)]
        [PropertySvgAttribute(ActiveSvgFile = "WANDTAFEL_SANDWICH_UNSICHT")]
        [GlobalizedProperty(DisplayNameId = "IDS_TREE_SCHALE_UNSICHTBAR")]
        public PG_OpeningReinf_Data UnsichtSchaleAuswechslung
        {
            get { return m_UnsichtSchaleAuswechslung; }
            set { m_UnsichtSchaleAuswechslung = value; }
        }

    }
}
