using System.Drawing;
using System.Windows.Forms.Design;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.Masslinie.UserControls;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Drop-down editor of Places: PlaceCtrl lists head, off and tail with their bitmaps; the grid
	/// cell shows the bitmap of the current value.
	/// </summary>
	public class Editor_Place : Editor_DropDownBitmap<Places>
	{
		protected override Places DropDown(IWindowsFormsEditorService editorService, Places value)
		{
			PlaceCtrl placeCtrl = new PlaceCtrl(editorService);
			placeCtrl.Place = value;
			editorService.DropDownControl(placeCtrl);
			return placeCtrl.Place;
		}

		protected override Image GetImage(Places value)
		{
			return ResHelper.GetPlaceImageList(typeof(ResHelper), (int)value);
		}
	}
}
