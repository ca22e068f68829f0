/*
 * Holds an array of Wand_Allgemein entries for the property grid and keeps their material in step:
 * each entry that Realloc_Data creates subscribes to MaterialChanged, which writes the chosen
 * index into every entry. The constructor starts with one entry.
 */
using System.ComponentModel;

using Dormebex.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.NemAll_FemPlatte
{
  public class Wand_Data : AllDataBaseClass
  {
		private Wand_Allgemein[] m_allgemein;
 
    [ PropertyOrderAttribute( 0 ) ]
    [ GlobalizedPropertyAttribute( DisplayNameId = "Wand_Eigensch" ) ]
    [ PropertySvgAttribute( ActiveSvgFile="Wand" ) ]
    [System.ComponentModel.Browsable(true)]
    public Wand_Allgemein[] Allgemein
    {
      get { return m_allgemein; }
      set { m_allgemein = value; }
    }

    public Wand_Data() : base( true )
    {
			FavoritFileExtension = DordaVik.PG_Data.AllDataBaseClass.FEM_PLT_EXT_WAND;
      Realloc_Data(1);
    }

		public override DordaVik.PG_Data.AllDataBaseClass UpdateAfterDeserialize()
		{
      this.FillPrivateArray();
			return this;
		}

		/// <summary>
		/// Replaces the whole array with new default entries; with length 0 the array is empty and
		/// MaterialChanged then changes nothing.
		/// </summary>
		public bool Realloc_Data( int length )
		{
			m_allgemein = new Wand_Allgemein[length];
			for( int i = 0; i < length; i++ )
			{
				m_allgemein[i] = new Wand_Allgemein();
				m_allgemein[i].MaterialChangedEvent += new MaterialChangedDelegate(MaterialChanged);
			}
			return true;
		}

				
		public void MaterialChanged( int material_index )
		{
			for( int i = 0; i < m_allgemein.Length; i++ )
			{
				m_allgemein[i].Actual_Material = material_index;
			}
		}
   }
}
