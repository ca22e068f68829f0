/*
 * Holds the line-load entries as an array of Linienlast_Allgemien, exposed through the Allgemein
 * property. Construction sets the favorite file extension and allocates one fresh entry. After
 * deserialization, the base class refills its private array and the same instance is returned.
 */
using System.ComponentModel;
using System.Windows.Forms;
using System.Xml.Serialization;

using Dormebex.DordaVik.PG_Data;
using Dormebex.Delegates;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;

using Dormebex.TorriLia.TypeConverters;
using Dormebex.Interfaces;

namespace Dormebex.NemAll_FemPlatte
{
    //Linienlast 

	public class Linienlast_Data : AllDataBaseClass
	{
		#region Private_Data

		private Linienlast_Allgemien[] m_linienlast;

		#endregion

		#region Public_Properties

        [PropertyOrder(0)]
        [GlobalizedProperty(DisplayNameId = "Linienlast_Eigensch")]
        [PropertySvg(ActiveSvgFile = "Linienlast")]
        [Browsable(true)]
        public Linienlast_Allgemien[] Allgemein
        {
            get { return m_linienlast; }
            set { m_linienlast = value; }
        }

		#endregion

		#region methods
        public Linienlast_Data()
            : base(true)
        {
            FavoritFileExtension = AllDataBaseClass.FEM_PLT_EXT_LINIENLAST;

            // Starts with exactly one default entry, so Allgemein is not null right after
            // construction.
            Realloc_Data(1);
        }

        public override AllDataBaseClass UpdateAfterDeserialize()
        {
            base.FillPrivateArray();

            return this;
        }

		//speicher reservieren
		public bool Realloc_Data( int length )
		{
			// Replaces the whole array and discards any previous entries. A length of zero gives
			// an empty array, and a negative length makes the allocation throw. Otherwise the
			// method always returns true.
			m_linienlast = new Linienlast_Allgemien[ length ];
			for ( int i = 0 ; i < length ; i++ )
				m_linienlast[ i ] = new Linienlast_Allgemien();

			return true;
		}
		#endregion
	}
}
