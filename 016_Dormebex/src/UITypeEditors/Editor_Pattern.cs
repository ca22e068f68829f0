using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.DormerioResources;
using Dormebex.UserControl.NemPropertyPage;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Draws the host pattern whose ID is the value, see Converter_Pattern. The host paints it;
	/// without a running host the cell stays empty.
	/// </summary>
	public class Editor_Pattern : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (!(e.Value is int) || !mallpl.IsDormerioStartDone())
				return;
			int index = DORMERIO_RES.GetDormerioPatternIndex((int)e.Value);
			if (index < 0)
				return;

			Rectangle r = e.Bounds;
			IntPtr hdc = e.Graphics.GetHdc();
			IntPtr hBitmap = IntPtr.Zero;
			try
			{
				hBitmap = NemNOI_Wrapper.GetBitmapFor_Pattern_Hatch(hdc, (int)DormerioResourceType.Pattern, index,
					0, 0, r.Width, r.Height, 255, 255, 255);
			}
			finally
			{
				e.Graphics.ReleaseHdc(hdc);
			}
			if (hBitmap != IntPtr.Zero)
			{
				using (Image img = Image.FromHbitmap(hBitmap))
				{
					e.Graphics.DrawImage(img, r);
				}
				gdi32.DeleteObject(hBitmap);
			}
		}
	}
}
