using System.Drawing;
using System.Windows.Forms.Design;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.Masslinie.UserControls;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Drop-down editor of ShowSymbols: ShowSymbolCtrl lists the six end symbols with their
	/// bitmaps; the grid cell shows the bitmap of the current value.
	/// </summary>
	public class Editor_ShowSymbol : Editor_DropDownBitmap<ShowSymbols>
	{
		protected override ShowSymbols DropDown(IWindowsFormsEditorService editorService, ShowSymbols value)
		{
			ShowSymbolCtrl showSymbolCtrl = new ShowSymbolCtrl(editorService);
			showSymbolCtrl.ShowSymbol = value;
			editorService.DropDownControl(showSymbolCtrl);
			return showSymbolCtrl.ShowSymbol;
		}

		protected override Image GetImage(ShowSymbols value)
		{
			return ResHelper.GetShowSymbolImageList(typeof(ResHelper), (int)value);
		}
	}
}
