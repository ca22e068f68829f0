using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.Masslinie.TypeConverters;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Editor of Positions: the value is picked from Converter_Positions' list; the grid cell shows
	/// the bitmap of the current position.
	/// </summary>
	public class Editor_Position : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is Positions)
				e.Graphics.DrawImage(ResHelper.GetPositionImageList(typeof(ResHelper), (int)(Positions)e.Value), e.Bounds);
		}
	}
}
