using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.Masslinie.UserControls;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Drop-down editor of Places: PlaceCtrl lists head, off and tail with their bitmaps; the grid
	/// cell shows the bitmap of the current value.
	/// </summary>
	public class Editor_Place : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService editorService = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (editorService == null || !(value is Places))
				return value;
			PlaceCtrl placeCtrl = new PlaceCtrl(editorService);
			placeCtrl.Place = (Places)value;
			editorService.DropDownControl(placeCtrl);
			return placeCtrl.Place;
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is Places)
				e.Graphics.DrawImage(ResHelper.GetPlaceImageList(typeof(ResHelper), (int)(Places)e.Value), e.Bounds);
		}
	}
}
