using System;
using System.ComponentModel;
using System.Drawing.Design;
using System.Globalization;
using System.Windows.Forms;
using System.Xml.Serialization;

using Dormebex.Collection;
using Dormebex.DordaVik.PG_Data;
using Dormebex.DordaVik.UserControls;
using Dormebex.Interfaces;
using Dormebex.Resource;

namespace Dormebex.Stuetzenkopf
{
	/// <summary>
	/// Column head of a column: the head (none, form 1, form 2) in Stuetzenkopf_adbc, with the
	/// configuration of its dialog kept as a collection's (type, drawings, registry key, title,
	/// string table) and the item picked in the dialog's list.
	/// </summary>
	public class Stuetzenkopf_Data : Collection_Data
	{
		private Stuetzenkopf_adbc m_adbc;
		[XmlIgnore()] public string SelectedListItem;
		[XmlIgnore()] public string SelectedListItemText;

		public Stuetzenkopf_Data(Type typ, string endPartPath, string fileName, string regPath, string title, NemStringTable strTable)
			: base(typ, endPartPath, fileName, regPath, title, strTable)
		{
			m_adbc = new Stuetzenkopf_adbc();
			SelectedListItem = string.Empty;
			SelectedListItemText = string.Empty;
		}

		public Stuetzenkopf_Data()
		{
			m_adbc = new Stuetzenkopf_adbc();
			SelectedListItem = string.Empty;
			SelectedListItemText = string.Empty;
		}

		public Stuetzenkopf_Data(Stuetzenkopf_Data orig)
			: base(orig)
		{
			m_adbc = new Stuetzenkopf_adbc(orig.m_adbc);
			SelectedListItem = orig.SelectedListItem;
			SelectedListItemText = orig.SelectedListItemText;
		}

		public Stuetzenkopf_adbc Stuetzenkopf_adbc
		{
			get { return m_adbc; }
			set { m_adbc = value; }
		}

		/// <summary>The kind of head and, for a head, its side: what the grid shows.</summary>
		public override string ToString()
		{
			Kopf k = m_adbc.Kopf;
			string id = (k is Kopf_1) ? "IDS_STUETZENKOPF_1" : (k is Kopf_2) ? "IDS_STUETZENKOPF_2" : "IDS_STUETZENKOPF_KEIN";
			string text = Dormebex.Modelierer.StringTables.ModeliererStringTbl.GetString(id);
			return (k is Kopf_kein) ? text : text + " " + m_adbc.ToString();
		}

		public override bool Equals(object obj)
		{
			Stuetzenkopf_Data d = obj as Stuetzenkopf_Data;
			return d != null && d.m_adbc.Kopf.GetType() == m_adbc.Kopf.GetType() && d.m_adbc.Kopf.Equals(m_adbc.Kopf);
		}

		public override int GetHashCode()
		{
			return base.GetHashCode();
		}
	}

	/// <summary>Column head in the grid: the kind of head and its position, as the data tells it.</summary>
	public class Converter_Stuetzenkopf : TypeConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is Stuetzenkopf_Data)
				return value.ToString();
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}

	/// <summary>Edits the column head on a copy in Stuetzenkopf_UC; OK returns the copy.</summary>
	public class Editor_Stuetzenkopf : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			Stuetzenkopf_Data data = value as Stuetzenkopf_Data;
			if (data == null)
				return value;
			Stuetzenkopf_Data copy = new Stuetzenkopf_Data(data);
			using (Stuetzenkopf_UC dlg = new Stuetzenkopf_UC(copy))
			{
				if (dlg.ShowDialog() == DialogResult.OK)
					return copy;
			}
			return value;
		}
	}

	/// <summary>
	/// Dialog of the column head: the kinds of head in a list (KopfListViewItems.ini), the head's
	/// values and its picture (Stuetzenkopf_Config.xml) beside it.
	/// </summary>
	public class Stuetzenkopf_UC : Form
	{
		public Stuetzenkopf_Data stuetzenkopf_data;
		private Stuetzenkopf_SelectionUC selectionUC;
		private BaseDLG_Ctrl baseDLG_Ctrl1;
		private bool m_initialized;

		public Stuetzenkopf_UC(Stuetzenkopf_Data data)
		{
			stuetzenkopf_data = data;
			m_initialized = false;

			selectionUC = new Stuetzenkopf_SelectionUC();
			baseDLG_Ctrl1 = new BaseDLG_Ctrl();
			SuspendLayout();
			selectionUC.Dock = DockStyle.Left;
			selectionUC.Width = 180;
			baseDLG_Ctrl1.Dock = DockStyle.Fill;
			baseDLG_Ctrl1.FavoritVisible = false;
			baseDLG_Ctrl1.LabelVisible = false;
			baseDLG_Ctrl1.TreeVisible = false;
			baseDLG_Ctrl1.BaseDLG_OK_ButtonSelected += delegate (AllDataBaseClass adc) { DialogResult = DialogResult.OK; Close(); };
			baseDLG_Ctrl1.BaseDLG_Cancel_ButtonSelected += delegate { DialogResult = DialogResult.Cancel; Close(); };
			Controls.Add(baseDLG_Ctrl1);
			Controls.Add(selectionUC);
			ClientSize = new System.Drawing.Size(640, 460);
			FormBorderStyle = FormBorderStyle.SizableToolWindow;
			ShowInTaskbar = false;
			StartPosition = FormStartPosition.CenterParent;
			Text = data.titleName;
			ResumeLayout(false);

			string path = NemAll_FileAccess.GetETCPath() + data.svgEndPartPath;
			baseDLG_Ctrl1.GrafikInitialisation(path + data.svgFileName, path, data.stringTable);
			Load += delegate
			{
				selectionUC.Initialize();
				m_initialized = true;
			};
		}

		public bool Initialized
		{
			get { return m_initialized; }
		}

		public BaseDLG_Ctrl BaseDLG_Ctrl1
		{
			get { return baseDLG_Ctrl1; }
		}

		public void SetDataClass(AllDataBaseClass adc)
		{
			adc.FillPrivateArray();
			baseDLG_Ctrl1.SetDataClass(adc, stuetzenkopf_data.stringTable);
		}
	}
}
