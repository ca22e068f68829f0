using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Paints a bool property as a radio button, for a group of properties of which one is
	/// true. Like Editor_CheckBox.
	/// </summary>
	public class Editor_RadioButton : UITypeEditor
	{
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs pe)
		{
			ButtonState state = ButtonState.Normal;

			if (pe.Value == null)
			{
				state = ButtonState.Checked | ButtonState.Inactive;
			}
			else if ((bool)pe.Value == true)
			{
				state = ButtonState.Checked;
			}

			if (pe.Context != null && pe.Context.PropertyDescriptor != null && pe.Context.PropertyDescriptor.IsReadOnly)
			{
				state |= ButtonState.Inactive;
			}

			ControlPaint.DrawRadioButton(pe.Graphics, pe.Bounds, state);

			// Excludes the cell from the clip so that the grid does not draw over the button.
			pe.Graphics.SetClip(pe.Bounds, System.Drawing.Drawing2D.CombineMode.Exclude);
		}
	}
}
