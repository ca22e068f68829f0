/*
 * Holds the property-grid data that TalmeNex creates for the key "CB_2_outer", as one
 * PrefabConnection_Item_CB_2 exposed through PagesItem. The constructor sets the favorites file
 * extension and creates the item.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.PrefabConnection.PG_Data
{
	[GlobalizedTypeAttribute(BaseName="NP_PrefabConnection_StringTable")]
	public class PrefabConnection_Data_CB_2_outer: AllDataBaseClass
	{
		PrefabConnection_Item_CB_2 m_PagesItem;

		/// <summary>
		/// Order 0, a localized name key and the SVG file Connection_CB_2_outer are attached to the
		/// only property.
		/// </summary>
		[Browsable(true)]
		[PropertyOrderAttribute(0)]
		[GlobalizedPropertyAttribute(DisplayNameId = "Pages_CB_2_outer.Page1")]
		[PropertySvgAttribute(ActiveSvgFile="Connection_CB_2_outer")]
		public PrefabConnection_Item_CB_2 PagesItem
		{
			#region Get/Set
			get { return this.m_PagesItem; }
			set { this.m_PagesItem = value; }
			#endregion
		}

		public PrefabConnection_Data_CB_2_outer():base(true)
		{
			this.FavoritFileExtension = AllDataBaseClass.PREFAB_CONNECTION_CB_2_OUTER_EXT;
			this.m_PagesItem = new PrefabConnection_Item_CB_2();
		}
	}
}
