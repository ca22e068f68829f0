/*
 * Top-level data object for spiral reinforcement: it owns one NP_SpiralReinfTabPage, created in
 * the constructor and shown first in the grid, and sets the favourite file extension to the base
 * class's spiral constant.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using Dormebex.PropertyGrid.Commands;


namespace Dormebex.CircAreaReinf
{
    [GlobalizedType(BaseName = "NP_CircAreaPropStringTable")]
    public class NP_SpiralProp_Data : Dormebex.DordaVik.PG_Data.AllDataBaseClass
    {
        #region variablen
        private NP_SpiralReinfTabPage m_SpiralReinfTabPage;
        #endregion

        #region properties zum sichtbarmachen im PropertyGrid

        [Browsable(true)]
        [PropertyOrder(0)]
        public NP_SpiralReinfTabPage SpiralReinfTabPage
        {
            get { return m_SpiralReinfTabPage; }
            // The setter only swaps the reference.
            set { m_SpiralReinfTabPage = value; }
        }
        #endregion



        #region Konstruktor
        public NP_SpiralProp_Data()
            : base()
        {
            m_SpiralReinfTabPage = new NP_SpiralReinfTabPage();
            // Set after base() has run, so this value replaces whatever the base constructor left.
            FavoritFileExtension = AllDataBaseClass.CIRCULAR_AREA_REINF_SPIRAL;
        }
        #endregion
    }
}
