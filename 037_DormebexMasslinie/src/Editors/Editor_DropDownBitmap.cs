using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms.Design;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Drop-down editor of an enum whose values have bitmaps: DropDown shows the value's list control
	/// (PlaceCtrl, ShowSymbolCtrl); the grid cell shows the bitmap of the current value.
	/// </summary>
	public abstract class Editor_DropDownBitmap<T> : UITypeEditor where T : struct
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService editorService = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (editorService == null || !(value is T))
				return value;
			return DropDown(editorService, (T)value);
		}

		/// <summary>Shows the list control with value chosen; returns the value chosen when it closes.</summary>
		protected abstract T DropDown(IWindowsFormsEditorService editorService, T value);

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is T)
				e.Graphics.DrawImage(GetImage((T)e.Value), e.Bounds);
		}

		/// <summary>The bitmap of value.</summary>
		protected abstract Image GetImage(T value);
	}
}
