// The editors of the concrete covers and stirrups of an opening edge (PG_BewRandEinf_Data), which
// 013 and 027 name in this namespace.
using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Dormebex.SyvoLix.PG_Data;

namespace Dormebex.SyvoLix.Editors
{
	/// <summary>
	/// Opens a dialog with one field a cover on a copy of the BetondeckungArray; OK returns the copy.
	/// </summary>
	public abstract class Editor_BetondeckungArray : UITypeEditor
	{
		protected abstract string[] Bezeichnungen { get; }

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			BetondeckungArray alt = value as BetondeckungArray;
			if (alt == null)
				return value;
			BetondeckungArray kopie = alt.Clone();
			using (Form dlg = new Form())
			{
				dlg.Text = "Betondeckung";
				dlg.FormBorderStyle = FormBorderStyle.FixedDialog;
				dlg.StartPosition = FormStartPosition.CenterParent;
				dlg.MinimizeBox = dlg.MaximizeBox = false;
				NumericUpDown[] felder = new NumericUpDown[kopie.BetDeckungen.Count];
				for (int i = 0; i < felder.Length; i++)
				{
					string text = i < Bezeichnungen.Length ? Bezeichnungen[i] : "Betondeckung " + (i + 1);
					dlg.Controls.Add(new Label { Text = text, Left = 10, Top = 14 + 28 * i, Width = 150 });
					felder[i] = new NumericUpDown { Left = 170, Top = 10 + 28 * i, Width = 90, DecimalPlaces = 1, Maximum = 10000, Value = (decimal)Convert.ToDouble(kopie.BetDeckungen[i]) };
					dlg.Controls.Add(felder[i]);
				}
				Button ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Left = 100, Top = 16 + 28 * felder.Length, Width = 75 };
				Button abbrechen = new Button { Text = "Abbrechen", DialogResult = DialogResult.Cancel, Left = 185, Top = ok.Top, Width = 75 };
				dlg.Controls.Add(ok);
				dlg.Controls.Add(abbrechen);
				dlg.AcceptButton = ok;
				dlg.CancelButton = abbrechen;
				dlg.ClientSize = new System.Drawing.Size(275, ok.Bottom + 10);
				if (dlg.ShowDialog() != DialogResult.OK)
					return value;
				for (int i = 0; i < felder.Length; i++)
					kopie.BetDeckungen[i] = (double)felder[i].Value;
			}
			return kopie;
		}
	}

	/// <summary>The three stirrup covers of an opening edge (tb_buegel).</summary>
	public class Editor_BetdeckBuegel : Editor_BetondeckungArray
	{
		protected override string[] Bezeichnungen { get { return new string[] { "Bügel oben", "Bügel seitlich", "Bügel unten" }; } }
	}

	/// <summary>The five bar covers of an opening edge (tb_eisen).</summary>
	public class Editor_BetdeckEraEisen : Editor_BetondeckungArray
	{
		protected override string[] Bezeichnungen { get { return new string[] { "Eisen B1 unten", "Eisen B1 seitlich", "Eisen B2", "Eisen B3 oben", "Eisen B3 seitlich" }; } }
	}

	/// <summary>
	/// Drop-down list of the values of an enum, each shown through the property's converter.
	/// </summary>
	public class Editor_EnumList : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService service = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (service == null || value == null || !value.GetType().IsEnum)
				return value;
			TypeConverter converter = (context != null && context.PropertyDescriptor != null) ? context.PropertyDescriptor.Converter : TypeDescriptor.GetConverter(value);
			ListBox list = new ListBox();
			list.BorderStyle = BorderStyle.None;
			list.FormattingEnabled = true;
			list.Format += (s, e) => e.Value = converter.ConvertToString(context, e.ListItem);
			foreach (object item in Enum.GetValues(value.GetType()))
				if (!list.Items.Contains(item))
					list.Items.Add(item);
			list.SelectedItem = value;
			list.Click += delegate { service.CloseDropDown(); };
			service.DropDownControl(list);
			return list.SelectedItem ?? value;
		}
	}

	/// <summary>Stirrup type of an opening edge (B2_typ).</summary>
	public class Editor_BuegelTyp : Editor_EnumList
	{
	}

	/// <summary>Shape of the upper bars of an opening edge (B3_form).</summary>
	public class Editor_EraObereBewForms : Editor_EnumList
	{
	}
}
