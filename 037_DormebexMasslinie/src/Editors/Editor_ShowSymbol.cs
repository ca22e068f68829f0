using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.Masslinie.UserControls;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Drop-down editor of ShowSymbols: ShowSymbolCtrl lists the six end symbols with their
	/// bitmaps; the grid cell shows the bitmap of the current value.
	/// </summary>
	public class Editor_ShowSymbol : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService editorService = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (editorService == null || !(value is ShowSymbols))
				return value;
			ShowSymbolCtrl showSymbolCtrl = new ShowSymbolCtrl(editorService);
			showSymbolCtrl.ShowSymbol = (ShowSymbols)value;
			editorService.DropDownControl(showSymbolCtrl);
			return showSymbolCtrl.ShowSymbol;
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is ShowSymbols)
				e.Graphics.DrawImage(ResHelper.GetShowSymbolImageList(typeof(ResHelper), (int)(ShowSymbols)e.Value), e.Bounds);
		}
	}
}
