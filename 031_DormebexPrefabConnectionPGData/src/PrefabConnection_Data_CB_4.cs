/*
 * Holds the property-grid data that TalmeNex creates for the key "CB_4", as one
 * PrefabConnection_Item_CB_4 exposed through PagesItem. The constructor sets the favorites file
 * extension and creates the item.
 */
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.PrefabConnection.PG_Data
{
	[GlobalizedTypeAttribute(BaseName="NP_PrefabConnection_StringTable")]
	public class PrefabConnection_Data_CB_4: AllDataBaseClass
	{
		PrefabConnection_Item_CB_4 m_PagesItem;

		/// <summary>
		/// Browsable is written fully qualified because this file does not import
		/// System.ComponentModel.
		/// </summary>
		[PropertySvgAttribute(ActiveSvgFile="Connection_CB_4")]
		[System.ComponentModel.Browsable(true)]
		[PropertyOrderAttribute(0)]
		[GlobalizedPropertyAttribute(DisplayNameId = "Pages_CB_4.Page1")]
		public PrefabConnection_Item_CB_4 PagesItem
		{
			#region Get/Set
			get { return this.m_PagesItem; }
			set { this.m_PagesItem = value; }
			#endregion
		}

		public PrefabConnection_Data_CB_4():base(true)
		{
			this.FavoritFileExtension = AllDataBaseClass.PREFAB_CONNECTION_CB_4_EXT;
			this.m_PagesItem = new PrefabConnection_Item_CB_4();
		}
	}
}
