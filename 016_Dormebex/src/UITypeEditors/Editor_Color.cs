using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Paints the host colour whose number (list position + 1) is the value, see Converter_Color.
	/// </summary>
	public class Editor_Color : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is int)
			{
				Color color = DORMERIO_RES.GetDormerioColor((int)e.Value - 1);
				if (!color.IsEmpty)
				{
					using (SolidBrush brush = new SolidBrush(color))
					{
						e.Graphics.FillRectangle(brush, e.Bounds);
					}
				}
			}
		}
	}
}
