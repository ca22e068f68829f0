/*
 * Editor that draws a check-box glyph in the value cell instead of relying on text. A null value
 * draws as checked and greyed, true draws checked and false draws unchecked. A read-only property
 * is greyed on top of that, and the painted bounds are then cut out of the clip region.
 */
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Drawing;

namespace Dormebex.UITypeEditors
    {
    public class Editor_CheckBox : UITypeEditor
        {
        public override bool GetPaintValueSupported(System.ComponentModel.ITypeDescriptorContext context)
            {
            return true;
            }

        public override void PaintValue(PaintValueEventArgs pe)
            {
            ButtonState state = ButtonState.Normal;

            // Null is handled first because the (bool) cast on the next branch would throw on
            // null. A non-bool value would also throw there.
            if (pe.Value == null)
                {
                state = ButtonState.Checked | ButtonState.Inactive;
                }
            else if ((bool)pe.Value == true)
                {
                state = ButtonState.Checked;
                }

            // Read-only properties are always greyed out, whatever their value. Mono's grid
            // paints without a context (PaintValue(value, graphics, rect)).
            if (pe.Context != null && pe.Context.PropertyDescriptor.IsReadOnly)
                {
                // The OR keeps the state already chosen and adds Inactive, so a read-only true
                // value draws as checked and greyed.
                state |= ButtonState.Inactive;
                }

            ControlPaint.DrawCheckBox(pe.Graphics, pe.Bounds, state);

            // Removing the cell bounds from the clip region stops later drawing on the same
            // Graphics from painting over the check box.
            pe.Graphics.SetClip(pe.Bounds, System.Drawing.Drawing2D.CombineMode.Exclude);
            }
        }
    }
