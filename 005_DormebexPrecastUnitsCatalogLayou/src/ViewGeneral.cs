/*
 * A LocatedCellGeneral for views that adds nothing of its own; an unknown precast type throws in
 * the base constructor.
 */
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrecastUnits.Catalog.Layout {
	public class ViewGeneral : LocatedCellGeneral {

		#region CTor
		public ViewGeneral(PrecastType type) : base(type) { }
		#endregion CTor
	}
}
