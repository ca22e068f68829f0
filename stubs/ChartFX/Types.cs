// Stands in for the small types of the outside chart library SysaVo.ChartFX that 004 uses:
// licence call, enums, titles, commands, toolbar, series attributes and the data matrix.
using System;
using System.Collections.Generic;
using System.Drawing;

namespace SysaVo.ChartFX
{
	/// <summary>The library's licence entry. The stand-in has no licensing: it makes no key and accepts none.</summary>
	public static class ChartWinForms
	{
		public static void SetLicenseString(string licenseString)
		{
		}
	}

	/// <summary>What OpenData/CloseData open for writing.</summary>
	public enum COD
	{
		Values = 1
	}

	/// <summary>Chart types. Gantt draws horizontal bars.</summary>
	public enum Gallery
	{
		Lines,
		Bar,
		Area,
		Pie,
		Gantt
	}

	public enum Stacked
	{
		No,
		Normal,
		Stacked100
	}

	public enum CommandStyle
	{
		Button,
		Toggle,
		DropDown
	}

	public delegate void CommandUIEventHandler(object sender, CommandUIEventArgs e);

	public class CommandUIEventArgs : EventArgs
	{
		private int m_id;
		public CommandUIEventArgs(int id) { m_id = id; }
		/// <summary>The command the user chose.</summary>
		public int ID { get { return m_id; } }
	}

	public class TitleDockable
	{
		internal Chart Owner;
		private string m_text = "";
		public Font Font { get; set; }
		public string Text
		{
			get { return m_text; }
			set { m_text = value; if (Owner != null) Owner.Render(); }
		}
	}

	public class TitleDockableCollection : List<TitleDockable>
	{
		private Chart m_owner;
		internal TitleDockableCollection(Chart owner) { m_owner = owner; }
		public new void AddRange(IEnumerable<TitleDockable> titles)
		{
			foreach (TitleDockable t in titles) { t.Owner = m_owner; Add(t); }
			m_owner.Render();
		}
	}

	/// <summary>Number format of an axis' labels.</summary>
	public class ValueFormat
	{
		internal Chart Owner;
		private int m_decimals = 2;
		public int Decimals
		{
			get { return m_decimals; }
			set { m_decimals = value; if (Owner != null) Owner.Render(); }
		}
	}

	public class Axis
	{
		private ValueFormat m_format = new ValueFormat();
		internal Axis(Chart owner) { m_format.Owner = owner; }
		public ValueFormat LabelsFormat { get { return m_format; } }
	}

	/// <summary>A command of the toolbar and menus: built-in or added by the user of the chart.</summary>
	public class Command
	{
		internal Chart Owner;
		private string m_text = "";
		private bool m_enabled = true;
		private bool m_checked;
		private int m_picture = -1;
		private CommandStyle m_style;
		private List<int> m_subCommands = new List<int>();

		internal Command(Chart owner, int id) { Owner = owner; ID = id; }

		public int ID { get; private set; }
		public string Text { get { return m_text; } set { m_text = value; Owner.BuildToolBar(); } }
		public bool Enabled { get { return m_enabled; } set { m_enabled = value; Owner.BuildToolBar(); } }
		public bool Checked { get { return m_checked; } set { m_checked = value; Owner.BuildToolBar(); } }
		/// <summary>Index of a picture added with <see cref="CommandBar.AddPicture"/>; -1 shows the text alone.</summary>
		public int Picture { get { return m_picture; } set { m_picture = value; Owner.BuildToolBar(); } }
		public CommandStyle Style { get { return m_style; } set { m_style = value; Owner.BuildToolBar(); } }
		/// <summary>The IDs of the commands in this command's drop-down or menu.</summary>
		public List<int> SubCommandID { get { return m_subCommands; } }

		/// <summary>Removes the sub-command at the index; an index past the end removes nothing.</summary>
		public void RemoveSubCommand(int index)
		{
			if (index >= 0 && index < m_subCommands.Count) m_subCommands.RemoveAt(index);
		}

		/// <summary>Opens count empty slots at index, to be set through <see cref="SubCommandID"/>.</summary>
		public void InsertSubCommands(int count, int index)
		{
			m_subCommands.InsertRange(Math.Min(index, m_subCommands.Count), new int[count]);
		}
	}

	/// <summary>The chart's commands by ID, and the pictures they show.</summary>
	public class CommandBar
	{
		private Chart m_owner;
		private Dictionary<int, Command> m_commands = new Dictionary<int, Command>();
		internal List<Image> Pictures = new List<Image>();

		internal CommandBar(Chart owner) { m_owner = owner; }

		public Command this[int id] { get { return m_commands[id]; } }

		internal bool Contains(int id) { return m_commands.ContainsKey(id); }

		public Command AddCommand(int id)
		{
			Command c = new Command(m_owner, id);
			m_commands[id] = c;
			return c;
		}

		public int AddPicture(Image picture)
		{
			Pictures.Add(picture);
			return Pictures.Count - 1;
		}
	}

	/// <summary>The command IDs shown on the toolbar, in order.</summary>
	public class ToolBar
	{
		private Chart m_owner;
		internal List<int> Items = new List<int>();

		internal ToolBar(Chart owner) { m_owner = owner; }

		public int this[int index]
		{
			get { return Items[index]; }
			set { Items[index] = value; m_owner.BuildToolBar(); }
		}

		public void RemoveAt(int index, int count)
		{
			Items.RemoveRange(index, count);
			m_owner.BuildToolBar();
		}

		public void InsertAt(int index, int count)
		{
			Items.InsertRange(index, new int[count]);
			m_owner.BuildToolBar();
		}
	}

	public class SeriesAttributes
	{
		internal Chart Owner;
		private Color m_color;
		internal SeriesAttributes(Chart owner, Color color) { Owner = owner; m_color = color; }
		public Color Color
		{
			get { return m_color; }
			set { m_color = value; Owner.Render(); Owner.RaiseAttributesChanged(); }
		}
	}

	public class SeriesAttributesCollection : List<SeriesAttributes>
	{
	}

	/// <summary>Texts by index (series keys, series legends, point labels); setting past the end extends the list.</summary>
	public class StringList
	{
		private Chart m_owner;
		private List<string> m_items = new List<string>();

		internal StringList(Chart owner) { m_owner = owner; }

		public int Count { get { return m_items.Count; } }

		public string this[int index]
		{
			get { return index < m_items.Count ? m_items[index] : null; }
			set
			{
				while (m_items.Count <= index) m_items.Add(null);
				m_items[index] = value;
				m_owner.Render();
			}
		}

		public void Clear()
		{
			m_items.Clear();
		}

		internal void Truncate(int count)
		{
			if (m_items.Count > count) m_items.RemoveRange(count, m_items.Count - count);
		}
	}

	/// <summary>The values opened by <see cref="Chart.OpenData"/>: [series, point].</summary>
	public class ValueMatrix
	{
		internal double[,] Values = new double[0, 0];

		public double this[int series, int point]
		{
			get { return Values[series, point]; }
			set { Values[series, point] = value; }
		}
	}

	/// <summary>Where the chart reads its data from.</summary>
	public class DataSourceSettings
	{
		private Chart m_owner;
		private object m_source;
		internal DataSourceSettings(Chart owner) { m_owner = owner; }

		/// <summary>An IDataProvider, or a DataView, DataTable, IDataReader or IList read through the providers of SysaVo.ChartFX.Data.</summary>
		public object DataSource
		{
			get { return m_source; }
			set { m_source = value; m_owner.ReadDataSource(value); }
		}
	}
}
