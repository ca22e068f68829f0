/*
 * Holds the property-grid data that TalmeNex creates for the key "CB_3_inner", as one item exposed
 * through PagesItem. The constructor sets the favorites file extension and creates the item.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.PrefabConnection.PG_Data
{
	[GlobalizedTypeAttribute(BaseName="NP_PrefabConnection_StringTable")]
	public class PrefabConnection_Data_CB_3_inner: AllDataBaseClass
	{
		PrefabConnection_Item_CB_3_inner m_PagesItem;

		/// <summary>
		/// Uses its own item type, PrefabConnection_Item_CB_3_inner, while the outer variant uses
		/// PrefabConnection_Item_CB_3.
		/// </summary>
		[PropertyOrderAttribute(0)]
		[PropertySvgAttribute(ActiveSvgFile="Connection_CB_3_inner")]
		[Browsable(true)]
		[GlobalizedPropertyAttribute(DisplayNameId = "Pages_CB_3_inner.Page1")]
		public PrefabConnection_Item_CB_3_inner PagesItem
		{
			#region Get/Set
			get { return this.m_PagesItem; }
			set { this.m_PagesItem = value; }
			#endregion
		}

		public PrefabConnection_Data_CB_3_inner():base(true)
		{
			this.FavoritFileExtension = AllDataBaseClass.PREFAB_CONNECTION_CB_3_INNER_EXT;
			this.m_PagesItem = new PrefabConnection_Item_CB_3_inner();
		}
	}
}
