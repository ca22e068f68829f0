using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Paints a line as thick as the host pen whose number (list position + 1) is the value, see
	/// Converter_Pen.
	/// </summary>
	public class Editor_Pen : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is int)
			{
				DormerioPen dp = DORMERIO_RES.GetDormerioPen((int)e.Value - 1);
				if (dp != null)
				{
					// The thickness is in mm: 1 mm draws as 4 pixels, at least 1 and at most
					// the height of the cell.
					float width = (float)Math.Max(1.0, Math.Min(e.Bounds.Height - 2, dp.thickness * 4.0));
					using (Pen pen = new Pen(Color.Black, width))
					{
						float y = e.Bounds.Top + e.Bounds.Height / 2.0f;
						e.Graphics.DrawLine(pen, e.Bounds.Left + 1, y, e.Bounds.Right - 1, y);
					}
				}
			}
		}
	}
}
