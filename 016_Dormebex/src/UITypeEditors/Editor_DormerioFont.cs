// Written for 005 (DormerioText.FontDormerio names it beside 016's Converter_DormerioFont): paints
// a sample of the host font whose ID is the value.
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using Dormebex.PropertyGrid.DormerioResources;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Paints "Ab" in the host font whose ID (see Converter_DormerioFont) is the value; a font the
	/// system does not have is drawn in its default font.
	/// </summary>
	public class Editor_DormerioFont : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (!(e.Value is int))
				return;
			for (int i = 0; i < DORMERIO_RES.GetCountOfDormerioFonts(); i++)
			{
				DormerioFont df = DORMERIO_RES.GetDormerioFontByIndex(i);
				if (df != null && df.ID == (int)e.Value)
				{
					using (Font font = new Font(string.IsNullOrEmpty(df.Name) ? FontFamily.GenericSansSerif.Name : df.Name, System.Math.Max(1, e.Bounds.Height - 4), GraphicsUnit.Pixel))
						e.Graphics.DrawString("Ab", font, Brushes.Black, e.Bounds.Left, e.Bounds.Top);
					return;
				}
			}
		}
	}
}
