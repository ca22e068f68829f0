using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Classdescription NP_CircAreaPropData:
	/// Contains all attributes for propertygrid.
	/// </summary>
	//
	//   Group                property                      type of value
	//   ---------------------------------------------------------------
	//   CircAreaReinfTabPage   CircAreaReinfTabPage		class
	//
	[GlobalizedTypeAttribute(BaseName="NP_CircAreaPropStringTable")]
	public class NP_CircAreaProp_Data: AllDataBaseClass
	{
		/// <summary>
		/// Member variable declaration.
		/// </summary>
		private NP_CircAreaReinfTabPage m_CircAreaReinfTabPage;

		/// <summary>
		/// Creates the instance of the tabpage class NP_CircAreaReinfTabPage.
		/// Sets the FavoriteFileExtension.
		/// </summary>
		public NP_CircAreaProp_Data()
		{
            m_CircAreaReinfTabPage = new NP_CircAreaReinfTabPage();

			// The favorite file extension ties saved favorites to circular area reinforcement.
			this.FavoritFileExtension = CIRCULAR_AREA_REINF_CIRCLE;
		}

		[Browsable(true),
		PropertyOrder(0)]
		public NP_CircAreaReinfTabPage CircAreaReinfTabPage
		{
			get {return m_CircAreaReinfTabPage;}
			set {m_CircAreaReinfTabPage = value;}
		}
	}
}
