namespace Dormebex.PrecastUnits.Catalog.Layout
{
	/// <summary>
	/// Keys of the questions LocatedCellGeneral asks the native view through
	/// LayoutCategory.doDataExchange(key, value); a non-zero answer means yes. Key -1 (refresh all)
	/// and 1 (AnchorGeneral: is the cell aligned, so ask before aligning the anchor) are the ones
	/// other callers pass as numbers.
	/// </summary>
	public enum UI_Key
	{
		CADisAligned = 1,
		SightDirectionSelectable = 2,
		SightRotationSelectable = 3
	}
}
