/*
 * Holds the property-grid data that TalmeNex creates for the key "CF_1", exposing one
 * PrefabConnection_Pages_CF_CF object through PagesInput. The constructor sets the favorites file
 * extension and creates that object.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.PrefabConnection.PG_Data
{
	[GlobalizedTypeAttribute(BaseName="NP_PrefabConnection_StringTable")]
	public class PrefabConnection_Data_CF_CF: AllDataBaseClass
	{
		PrefabConnection_Pages_CF_CF pages;

		[GlobalizedPropertyAttribute(DisplayNameId = "Data_CF_CF.Pages1")]
		[Browsable(true)]
		public PrefabConnection_Pages_CF_CF PagesInput
		{
			#region Get/Set

			get { return this.pages; }
			set { this.pages = value; }
			#endregion
		}
		public PrefabConnection_Data_CF_CF():base(true)
		{
			this.FavoritFileExtension = AllDataBaseClass.PREFAB_CONNECTION_CF_CF_EXT;
			this.pages = new PrefabConnection_Pages_CF_CF();
		}

		public override AllDataBaseClass UpdateAfterDeserialize()
		{
			// The nested pages are updated first, then the base update runs and its result is
			// returned.
			this.PagesInput.UpdateAfterDeserialize();
			return base.UpdateAfterDeserialize();
		}
	}
}
