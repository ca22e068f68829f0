/*
 * Defines a property-grid entry for an anchor. It holds one AnchorGeneral object, which is created
 * with the entry and returned through the read-only General row.
 */
namespace Dormebex.PrecastUnits.Catalog.Layout
{
	using System.ComponentModel;
	using Dormebex.TypeConverters;

	using Dormebex.PropertyGrid.Attribut;

	public class AnchorEntry : LayoutSettingsObject
	{
		public AnchorGeneral m_General;

		[PropertyOrder(1),GlobalizedProperty(DisplayNameId="9700382_7"),Browsable(true)]
		public AnchorGeneral General
		{
			get
			{
				return m_General;
			}
		}

		public AnchorEntry()
		{
			m_General = new AnchorGeneral();
		}

	}
}
