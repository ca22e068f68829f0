/*
 * Holds the property-grid data that TalmeNex creates for the key "CB_1_inner", exposing one page
 * object through PagesInput. The constructor sets the favorites file extension and creates that
 * page object.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.PrefabConnection.PG_Data
{
	[GlobalizedTypeAttribute(BaseName="NP_PrefabConnection_StringTable")]
	public class PrefabConnection_Data_CB_1_inner: AllDataBaseClass
	{
		/// <summary>
		/// Non-null after construction; the public setter can replace it.
		/// </summary>
		PrefabConnection_Pages_CB_1_inner pages;

		[Browsable(true)]
		[GlobalizedPropertyAttribute(DisplayNameId = "Data_CB_1_inner.Pages1")]
		public PrefabConnection_Pages_CB_1_inner PagesInput
		{
			#region Get/Set

			get { return this.pages; }
			set { this.pages = value; }
			#endregion
		}

		public PrefabConnection_Data_CB_1_inner():base(true)
		{
			this.FavoritFileExtension = AllDataBaseClass.PREFAB_CONNECTION_CB_1_INNER_EXT;
			this.pages = new PrefabConnection_Pages_CB_1_inner();
		}
	}
}
