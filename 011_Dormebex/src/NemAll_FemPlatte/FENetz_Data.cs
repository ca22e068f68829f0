/*
 * Top-level container for FENetz data; it wraps one FENetz_Allgemein object shown in the property
 * grid. Unlike the Aussparung and Bewehrung containers, it has a single object rather than an
 * array and wires no events.
 */
using System.ComponentModel;
using System.Windows.Forms;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.ValueObjects;
using Dormebex.TypeConverters;
using Dormebex.Delegates;

namespace Dormebex.NemAll_FemPlatte
{
	public class FENetz_Data: AllDataBaseClass
	{
        #region class-member
        private FENetz_Allgemein m_allgemein;
		#endregion

		#region properties

        [Browsable(true)]
		[PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "Netz_Eigensch")]
        public FENetz_Allgemein Allgemein
        {
            get { return m_allgemein; }
            set { m_allgemein = value; }
        }
        #endregion
 
        #region constructor
        public FENetz_Data()
            : base(true) // Alle Beschriftungen standardisiert berücksichtigen
		{
            // The file extension constant comes from the base class.
            FavoritFileExtension = FEM_PLT_EXT_FENETZ;
            // Created here so Allgemein is not null on a new instance.
            m_allgemein = new FENetz_Allgemein();
		}
        #endregion

        #region functions
        /// <summary>
        /// After deserialization the base class fills its private array; the same instance is
        /// returned.
        /// </summary>
        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            // Felder Initialisieren
            base.FillPrivateArray();
            return this;
        }
        #endregion
	}
}
