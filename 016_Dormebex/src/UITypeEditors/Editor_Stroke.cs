using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Draws the host stroke whose ID is the value, see Converter_Stroke.
	/// </summary>
	public class Editor_Stroke : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is int)
			{
				DormerioStroke stroke = DORMERIO_RES.GetDormerioStrokeByID((int)e.Value);
				if (stroke != null)
				{
					stroke.DrawStroke(e.Graphics, e.Bounds, 2.0f);
				}
			}
		}
	}
}
