// Cover tables of the opening-edge reinforcement (PG_BewRandEinf_Data.tb_buegel, tb_eisen) and the
// editors of its stirrups: 013 names them in SyvoLix's namespaces (Dormebex.SyvoLix.Converters
// explicitly), but 017 does not hold them. Written here after 027's copies (Dormebex.QualeTraDlg);
// the lead may move one copy into 017.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Globalization;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Dormebex.SyvoLix.PG_Data;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// The concrete covers of a reinforcement part, one value (mm) a position: 3 for the stirrups,
	/// 5 for the bars of an opening edge (PG_BewRandEinf_Data.tb_buegel, tb_eisen).
	/// </summary>
	[Serializable]
	public class BetondeckungArray
	{
		private ArrayList m_betDeckungen;

		public BetondeckungArray() : this(0)
		{
		}

		/// <summary>
		/// anzahl covers, each 30 mm.
		/// </summary>
		public BetondeckungArray(int anzahl)
		{
			m_betDeckungen = new ArrayList();
			for (int i = 0; i < anzahl; i++)
				m_betDeckungen.Add(30.0);
		}

		/// <summary>
		/// The covers (double, mm); the global set and replace write them one by one.
		/// </summary>
		public ArrayList BetDeckungen
		{
			get { return m_betDeckungen; }
			set { m_betDeckungen = value; }
		}

		public BetondeckungArray Clone()
		{
			BetondeckungArray copy = new BetondeckungArray(0);
			copy.m_betDeckungen = new ArrayList(m_betDeckungen);
			return copy;
		}

		/// <summary>
		/// The covers as "30 / 30 / 30".
		/// </summary>
		public override string ToString()
		{
			string[] texte = new string[m_betDeckungen.Count];
			for (int i = 0; i < texte.Length; i++)
				texte[i] = Convert.ToDouble(m_betDeckungen[i]).ToString("0.###", CultureInfo.CurrentCulture);
			return string.Join(" / ", texte);
		}
	}
}

namespace Dormebex.SyvoLix.Converters
{
	/// <summary>
	/// A BetondeckungArray of a fixed number of covers, shown and typed as "30 / 30 / 30". A text
	/// with another count of values or a negative value is refused.
	/// </summary>
	public abstract class Converter_BetondeckungArray : TypeConverter
	{
		protected abstract int Anzahl { get; }

		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			return destinationType == typeof(string) || base.CanConvertTo(context, destinationType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is BetondeckungArray)
				return value.ToString();
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				string[] teile = ((string)value).Split('/');
				if (teile.Length != Anzahl)
					throw new ArgumentException(string.Format("Es werden {0} Betondeckungen erwartet, durch / getrennt.", Anzahl));
				BetondeckungArray array = new BetondeckungArray(0);
				foreach (string teil in teile)
				{
					double wert;
					if (!double.TryParse(teil.Trim(), NumberStyles.Float, CultureInfo.CurrentCulture, out wert) || wert < 0.0)
						throw new ArgumentException("Ungültige Betondeckung: " + teil.Trim());
					array.BetDeckungen.Add(wert);
				}
				return array;
			}
			return base.ConvertFrom(context, culture, value);
		}
	}
	/// <summary>The three stirrup covers of an opening edge.</summary>
	public class Converter_Betondeckung_3 : Converter_BetondeckungArray
	{
		protected override int Anzahl { get { return 3; } }
	}
	/// <summary>The five bar covers of an opening edge.</summary>
	public class Converter_Betondeckung_5 : Converter_BetondeckungArray
	{
		protected override int Anzahl { get { return 5; } }
	}
}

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
}
