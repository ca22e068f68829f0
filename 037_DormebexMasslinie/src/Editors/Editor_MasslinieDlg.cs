using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Dormebex.Masslinie.TypeConverters;

namespace Dormebex.Masslinie.Editors
{
	/// <summary>
	/// Modal editor of the dimension-line symbol (MasslinieAB.MasslinieDlg): a dialog lists the
	/// four symbol types with their bitmaps and returns the index of the chosen one.
	/// </summary>
	public class Editor_MasslinieDlg : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService editorService = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (editorService == null || !(value is int))
				return value;

			Converter_SymbolTyp converter = new Converter_SymbolTyp();
			ImageList images = new ImageList { ImageSize = new Size(32, 16) };
			ListView list = new ListView { Dock = DockStyle.Fill, View = View.List, MultiSelect = false, HideSelection = false, SmallImageList = images };
			foreach (SymbolTyps symbolTyp in Enum.GetValues(typeof(SymbolTyps)))
			{
				images.Images.Add(ResHelper.GetSymbolTypImageList(typeof(ResHelper), (int)symbolTyp));
				list.Items.Add(converter.ConvertToString(symbolTyp), (int)symbolTyp);
			}
			if ((int)value >= 0 && (int)value < list.Items.Count)
				list.Items[(int)value].Selected = true;

			using (Form dlg = new Form { Text = context != null && context.PropertyDescriptor != null ? context.PropertyDescriptor.DisplayName : "", ClientSize = new Size(240, 150), FormBorderStyle = FormBorderStyle.FixedDialog, MinimizeBox = false, MaximizeBox = false, StartPosition = FormStartPosition.CenterParent, ShowInTaskbar = false })
			{
				Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
				dlg.Controls.Add(list);
				dlg.Controls.Add(ok);
				dlg.AcceptButton = ok;
				list.ItemActivate += (s, e) => dlg.DialogResult = DialogResult.OK;
				if (editorService.ShowDialog(dlg) == DialogResult.OK && list.SelectedIndices.Count == 1)
					return list.SelectedIndices[0];
			}
			return value;
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is int && (int)e.Value >= 0 && (int)e.Value < Enum.GetValues(typeof(SymbolTyps)).Length)
				e.Graphics.DrawImage(ResHelper.GetSymbolTypImageList(typeof(ResHelper), (int)e.Value), e.Bounds);
		}
	}
}
