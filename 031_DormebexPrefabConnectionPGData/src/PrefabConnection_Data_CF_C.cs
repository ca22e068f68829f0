/*
 * Holds the property-grid data that TalmeNex creates for the key "CF_1_only_column", as one
 * PrefabConnection_Item_CF_C item. Both the constructor and UpdateAfterDeserialize set the item's
 * SelectedTyp to that same key, so new and loaded objects carry it.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.PrefabConnection.PG_Data
{
	[GlobalizedTypeAttribute(BaseName="NP_PrefabConnection_StringTable")]
	public class PrefabConnection_Data_CF_C: AllDataBaseClass
	{
		PrefabConnection_Item_CF_C m_PagesItem;

		[Browsable(true)]
		[PropertySvgAttribute(ActiveSvgFile="Connection_CF_C")]
		[GlobalizedPropertyAttribute(DisplayNameId = "Data_CF_C.Pages1")]
		public PrefabConnection_Item_CF_C PagesItem
		{
			#region Get/Set
			get { return this.m_PagesItem; }
			set { this.m_PagesItem = value; }
			#endregion
		}

		public PrefabConnection_Data_CF_C():base(true)
		{
			this.FavoritFileExtension = AllDataBaseClass.PREFAB_CONNECTION_CF_C_EXT;
			this.m_PagesItem = new PrefabConnection_Item_CF_C();
			this.m_PagesItem.SelectedTyp = "CF_1_only_column";
		}

		public override AllDataBaseClass UpdateAfterDeserialize()
		{
			// Set before the base call so the base update sees the forced value; any SelectedTyp
			// read from the file is overwritten here.
			this.m_PagesItem.SelectedTyp = "CF_1_only_column";
			return base.UpdateAfterDeserialize ();
		}
	}
}
