/*
 * Wraps a CellID as the general category of a settings entry, and creates an empty CellID when the
 * constructor receives null.
 */
using System.ComponentModel;
using Dormebex.PropertyGrid.Attribut;


namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class IdEntry : LayoutSettingsObject {
		private CellID m_General;

		#region CTor
		public IdEntry(CellID general) {
			m_General = (null == general) ? new CellID() : general;
		}
		#endregion CTor

		#region Properties

		[Browsable(false)]
		public CellID CellID { get { return m_General; } }
		#endregion Properties
	}
}
