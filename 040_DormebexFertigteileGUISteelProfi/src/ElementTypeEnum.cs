using Dormebex.Interfaces;

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
	/// <summary>
	/// The element types of the steel-profile dialog (SteelProfileDlg.elementtype) by their kind.
	/// </summary>
	public static class ElementTypeEnum
	{
		public const ElementType typ_wand = ElementType.PRE_PLANT_WALL;
	}
}
