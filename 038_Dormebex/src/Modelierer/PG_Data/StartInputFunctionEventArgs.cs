/*
 * Bundles everything a handler of StartInputFunctionDelegate needs to begin an input step. It
 * carries which input function to run, the geometry and mass type, and six flags for the four
 * corner piles, a pile and a wall. All values are fixed in the constructor and exposed only
 * through getters. No combination is checked, so contradictory flags, or flags irrelevant to the
 * chosen function, reach the handler unchanged.
 */
using System;

using Dormebex.NemAkulGrafikNEU;
using Dormebex.ProdukteDesDormebexKonzerns.AkulGrafVektor;
using Dormebex.ProdukteDesDormebexKonzerns.AkulGrafKomponente;
using Dormebex.ProdukteDesDormebexKonzerns.Reihmembranslicing;
using Dormebex.ProdukteDesDormebexKonzerns.AkulGrafFlaechen;

using Dormebex.Modelierer;
using Dormebex.Modelierer.Geometrie;

namespace Dormebex.Modelierer.PG_Data
{   
    public class StartInputFunctionEventArgs : System.EventArgs
    {
        #region Private Member

        /// <summary>
        /// Chooses between creating an object, starting an input function, selecting an
        /// architecture object or selecting 3D geometry.
        /// </summary>
        private InputFunctionType m_InputFunctionType;

        private GeometryType m_GeometryType;
        private MasseType m_MasseType;

        /// <summary>
        /// Corner pile flags are named by side (left or right) and depth (front or behind).
        /// </summary>
        private bool m_BoolLeftBehindCornerPile;
        private bool m_BoolRightBehindCornerPile;
        private bool m_BoolLeftFrontCornerPile;
        private bool m_BoolRightFrontCornerPile;
        private bool m_BoolPile;
        private bool m_BoolWall;

        #endregion

        #region Constructor

        /// <summary>
        /// The six bool parameters are positional and share one type, so swapping two still
        /// compiles but changes meaning. Their order is left-behind, right-behind, left-front and
        /// right-front corner pile, then pile, then wall. For example, (…, true, false, false,
        /// false, false, false) requests only the left-behind corner pile.
        /// </summary>
        public StartInputFunctionEventArgs(InputFunctionType _InputFunctionType,
                                           GeometryType _GeometryType,
                                           MasseType _MasseType,
                                           bool _BoolLeftBehindCornerPile,
                                           bool _BoolRightBehindCornerPile,
                                           bool _BoolLeftFrontCornerPile,
                                           bool _BoolRightFrontCornerPile,
                                           bool _BoolPile,
                                           bool _BoolWall)
        {
            this.m_InputFunctionType = _InputFunctionType;
            
            this.m_GeometryType = _GeometryType;
            this.m_MasseType = _MasseType;

            this.m_BoolLeftBehindCornerPile = _BoolLeftBehindCornerPile;
            this.m_BoolRightBehindCornerPile = _BoolRightBehindCornerPile;
            this.m_BoolLeftFrontCornerPile = _BoolLeftFrontCornerPile;
            this.m_BoolRightFrontCornerPile = _BoolRightFrontCornerPile;
            this.m_BoolPile = _BoolPile;
            this.m_BoolWall = _BoolWall;
        }
        #endregion

        #region Public Methods

        public InputFunctionType GetInputFunctionType()
        { return this.m_InputFunctionType; }

        public GeometryType GetGeometryType()
        { return this.m_GeometryType; }

        public MasseType GetMasseType()
        { return this.m_MasseType; }

        /// <summary>
        /// Each corner getter returns the flag stored at the same position it had in the
        /// constructor.
        /// </summary>
        public bool GetLeftBehindCornerPileBoolean()
        { return this.m_BoolLeftBehindCornerPile; }

        public bool GetRightBehindCornerPileBoolean()
        { return this.m_BoolRightBehindCornerPile; }

        public bool GetLeftFrontCornerPileBoolean()
        { return this.m_BoolLeftFrontCornerPile; }

        public bool GetRightFrontCornerPileBoolean()
        { return this.m_BoolRightFrontCornerPile; }

        public bool GetPileBoolean()
        { return this.m_BoolPile; }

        public bool GetWallBoolean()
        { return this.m_BoolWall; }

        #endregion
    }
}
