using System;

namespace Dormebex.DordaVik.PG_Data
{
	/// <summary>
	/// Kind of a palette entry (DataBaseClass.DataBaseClass_Type): a container of tab pages, one
	/// page, a leaf property, one settings object or an array of settings objects shown together.
	/// The callers name the tab-page container three more ways; they are the same value.
	/// </summary>
	public enum DataType
	{
		TabPages,
		TabPage,
		PG_Data,
		PG_Object,
		PG_ArrayObject,
		PropertyTabPagesDatatype = TabPages,
		AusPaletteTabPage = TabPages,
		PROPERTYTABPAGECOLLECTION = TabPages
	}

	/// <summary>
	/// Sends a value changed in the property grid to the host (PG_DynamicBaseClass.ChangeValueInPG).
	/// </summary>
	public delegate void ChangeValueInPGDelegate(object sender, ChangeValueInPGEventArgs e);
}
