// Stands in for SysaVo.ChartFX.Chart, the chart control of the outside chart library SysaVo.ChartFX:
// it keeps the data and settings that 004 gives it and hands the drawing on to ZedGraph.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using SysaVo.ChartFX.Base;
using ZedGraph;

namespace SysaVo.ChartFX
{
	public class Chart : UserControl
	{
		/// <summary>A value that is not drawn.</summary>
		public const double Hidden = 1E108;

		// Built-in commands (the owner removes and adds commands by these IDs).
		internal const int CmdEdit = 29470, CmdGallery = 29471, CmdColor = 29472, Cmd3D = 29473,
			CmdPointLabels = 29474, CmdStacked = 29475, CmdToolbar = 29476, CmdCopyBitmap = 29480, CmdCopyData = 29481;

		static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.OliveDrab, Color.Goldenrod,
			Color.MediumPurple, Color.Teal, Color.Chocolate, Color.SlateGray };

		ZedGraphControl graph;
		ToolStrip toolStrip;
		Gallery m_gallery = Gallery.Bar;
		Stacked m_stacked = Stacked.No;
		bool m_chart3D, m_pointLabels, m_toolBar = true, m_serLegBox, m_open;

		public Chart()
		{
			Titles = new TitleDockableCollection(this);
			Commands = new CommandBar(this);
			ToolBarObj = new ToolBar(this);
			Series = new SeriesAttributesCollection();
			SerKey = new StringList(this);
			SerLeg = new StringList(this);
			Legend = new StringList(this);
			Value = new ValueMatrix();
			AxisY = new Axis(this);
			DataSourceSettings = new DataSourceSettings(this);
			CylSides = 20;

			graph = new ZedGraphControl();
			graph.Dock = DockStyle.Fill;
			graph.IsEnableZoom = false;
			// The chart's menu lists the sub-commands of the toolbar command.
			graph.ContextMenuStrip = new ContextMenuStrip();
			graph.ContextMenuStrip.Opening += (s, e) =>
			{
				graph.ContextMenuStrip.Items.Clear();
				graph.ContextMenuStrip.Items.AddRange(BuildMenu(Commands[CmdToolbar].SubCommandID).Items.Cast<ToolStripItem>().ToArray());
				e.Cancel = false;
			};
			toolStrip = new ToolStrip();
			toolStrip.Dock = DockStyle.Top;
			Controls.Add(graph);
			Controls.Add(toolStrip);

			AddBuiltIn(CmdEdit, "Bearbeiten", CommandStyle.DropDown, CmdCopyBitmap, CmdCopyData);
			AddBuiltIn(CmdCopyBitmap, "Als Bild kopieren", CommandStyle.Button);
			AddBuiltIn(CmdCopyData, "Daten kopieren", CommandStyle.Button);
			AddBuiltIn(CmdGallery, "Diagrammtyp", CommandStyle.DropDown);
			AddBuiltIn(CmdColor, "Farben", CommandStyle.DropDown);
			AddBuiltIn(CmdStacked, "Gestapelt", CommandStyle.Toggle);
			AddBuiltIn(Cmd3D, "3D", CommandStyle.Toggle);
			AddBuiltIn(CmdPointLabels, "Werte", CommandStyle.Toggle);
			AddBuiltIn(CmdToolbar, "Symbolleiste", CommandStyle.Toggle, CmdToolbar, CmdGallery, CmdColor, CmdStacked, Cmd3D, CmdPointLabels, CmdEdit);
			Commands[CmdToolbar].Checked = true;
						ToolBarObj.Items.AddRange(new[] { CmdEdit, CmdGallery, CmdColor, CmdStacked, Cmd3D, CmdPointLabels });
			BuildToolBar();
			Render();
		}

		void AddBuiltIn(int id, string text, CommandStyle style, params int[] subCommands)
		{
			Command c = Commands.AddCommand(id);
			c.Text = text;
			c.Style = style;
			c.SubCommandID.AddRange(subCommands);
		}

		public event CommandUIEventHandler UserCommand;
		/// <summary>Raised when a colour, the gallery or another look of the chart changes.</summary>
		public event EventHandler AttributesChanged;

		public TitleDockableCollection Titles { get; private set; }
		public CommandBar Commands { get; private set; }
		public ToolBar ToolBarObj { get; private set; }
		public SeriesAttributesCollection Series { get; private set; }
		public StringList SerKey { get; private set; }
		public StringList SerLeg { get; private set; }
		/// <summary>The point labels.</summary>
		public StringList Legend { get; private set; }
		public ValueMatrix Value { get; private set; }
		public Axis AxisY { get; private set; }
		public DataSourceSettings DataSourceSettings { get; private set; }
		public string PersonalizedName { get; set; }
		public short CylSides { get; set; }

		public Gallery Gallery { get { return m_gallery; } set { m_gallery = value; Changed(); } }
		public Stacked Stacked { get { return m_stacked; } set { m_stacked = value; Commands[CmdStacked].Checked = value != Stacked.No; Changed(); } }
		public bool Chart3D { get { return m_chart3D; } set { m_chart3D = value; Commands[Cmd3D].Checked = value; Changed(); } }
		public bool PointLabels { get { return m_pointLabels; } set { m_pointLabels = value; Commands[CmdPointLabels].Checked = value; Changed(); } }
		public bool ToolBar { get { return m_toolBar; } set { m_toolBar = value; toolStrip.Visible = value; Commands[CmdToolbar].Checked = value; } }
		/// <summary>Shows the series legend.</summary>
		public bool SerLegBox { get { return m_serLegBox; } set { m_serLegBox = value; Render(); } }

		void Changed()
		{
			Render();
			RaiseAttributesChanged();
		}

		internal void RaiseAttributesChanged()
		{
			if (AttributesChanged != null) AttributesChanged(this, EventArgs.Empty);
		}

		/// <summary>Opens the value matrix for nSeries series of nPoints points; drawing waits for CloseData.</summary>
		public void OpenData(COD what, int nSeries, int nPoints)
		{
			m_open = true;
			Value.Values = new double[nSeries, nPoints];
			Legend.Truncate(nPoints);
		}

		public void CloseData(COD what)
		{
			m_open = false;
			SetSeriesCount(Value.Values.GetLength(0));
			Render();
		}

		void SetSeriesCount(int count)
		{
			while (Series.Count > count) Series.RemoveAt(Series.Count - 1);
			while (Series.Count < count) Series.Add(new SeriesAttributes(this, Palette[Series.Count % Palette.Length]));
		}

		/// <summary>Reads a data source through its data provider: each numeric column is a series and each record a point,
		/// labelled by its first other column; a provider that tells its columns' roles (a crosstab) places each value itself.</summary>
		internal void ReadDataSource(object source)
		{
			IDataProvider provider = source as IDataProvider ?? CreateProvider(source);
			PropertyDescriptorCollection props = provider.GetItemProperties();
			IDataProviderEx providerEx = provider as IDataProviderEx;
			DataType[] roles = providerEx != null ? providerEx.GetObjectEx(DataProviderEx.DataTypes) as DataType[] : null;
			if (roles == null)
			{
				roles = new DataType[props.Count];
				bool labelFound = false;
				for (int c = 0; c < props.Count; c++)
				{
					bool numeric = IsNumeric(props[c].PropertyType);
					roles[c] = numeric ? DataType.YValue : labelFound ? DataType.NotUsed : DataType.Label;
					labelFound |= !numeric;
				}
			}
			List<string> seriesNames = new List<string>();
			for (int c = 0; c < props.Count; c++)
				if (roles[c] == DataType.YValue) seriesNames.Add(props[c].DisplayName);
			bool crosstab = Array.IndexOf(roles, DataType.Series) >= 0;

			List<string> labels = new List<string>();
			List<double[]> points = new List<double[]>();
			List<KeyValuePair<int[], double>> cells = new List<KeyValuePair<int[], double>>();
			while (provider.MoveNext())
			{
				object current = provider.Current;
				int series = 0, point = points.Count, ySeries = 0;
				double[] row = new double[seriesNames.Count];
				string label = null;
				for (int c = 0; c < props.Count; c++)
				{
					object v = props[c].GetValue(current);
					switch (roles[c])
					{
						case DataType.Series: series = Convert.ToInt32(v); break;
						case DataType.DataPoint: point = Convert.ToInt32(v); break;
						case DataType.Label: case DataType.XValue: label = v == null ? null : v.ToString(); break;
						case DataType.YValue: row[ySeries++] = v == null || v == DBNull.Value ? Hidden : Convert.ToDouble(v); break;
					}
				}
				while (labels.Count <= point) labels.Add(null);
				labels[point] = label;
				if (crosstab)
					cells.Add(new KeyValuePair<int[], double>(new[] { series, point }, row[0]));
				else
					points.Add(row);
			}
			if (crosstab)
			{
				// The second call names the column headings met while reading.
				seriesNames.Clear();
				foreach (PropertyDescriptor d in provider.GetItemProperties()) seriesNames.Add(d.Name);
			}

			Value.Values = new double[seriesNames.Count, labels.Count];
			for (int s = 0; s < seriesNames.Count; s++)
				for (int p = 0; p < labels.Count; p++)
					Value.Values[s, p] = crosstab ? Hidden : points[p][s];
			foreach (KeyValuePair<int[], double> cell in cells) Value.Values[cell.Key[0], cell.Key[1]] = cell.Value;
			SerLeg.Clear();
			SerKey.Clear();
			Legend.Clear();
			for (int s = 0; s < seriesNames.Count; s++) { SerLeg[s] = seriesNames[s]; SerKey[s] = seriesNames[s]; }
			for (int p = 0; p < labels.Count; p++) Legend[p] = labels[p];
			SetSeriesCount(seriesNames.Count);
			Render();
		}

		static IDataProvider CreateProvider(object source)
		{
			string name = source is DataView ? "DataViewProvider" : source is DataTable ? "DataTableProvider"
				: source is IDataReader ? "DataReaderProvider" : source is IList ? "ListProvider" : null;
			Type type = name == null ? null : Type.GetType("SysaVo.ChartFX.Data." + name + ", SysaVo.ChartFX.Data");
			if (type == null)
				throw new ArgumentException("No data provider for " + (source == null ? "null" : source.GetType().FullName));
			return (IDataProvider)Activator.CreateInstance(type, source);
		}

		static bool IsNumeric(Type t)
		{
			switch (Type.GetTypeCode(t))
			{
				case TypeCode.Byte: case TypeCode.Int16: case TypeCode.Int32: case TypeCode.Int64: case TypeCode.SByte:
				case TypeCode.UInt16: case TypeCode.UInt32: case TypeCode.UInt64: case TypeCode.Single: case TypeCode.Double: case TypeCode.Decimal:
					return true;
			}
			return false;
		}

		/// <summary>Draws the values with the current settings.</summary>
		internal void Render()
		{
			if (m_open || graph == null) return;
			GraphPane pane = graph.GraphPane;
			pane.CurveList.Clear();
			pane.GraphObjList.Clear();
			string title = Titles.Count > 0 ? Titles[0].Text : "";
			pane.Title.Text = title;
			pane.Title.IsVisible = !string.IsNullOrEmpty(title);
			if (Titles.Count > 0 && Titles[0].Font != null) pane.Title.FontSpec.Size = Titles[0].Font.SizeInPoints * 1.5f;
			pane.Legend.IsVisible = m_serLegBox;
			pane.Legend.Position = LegendPos.Right;

			int nSeries = Value.Values.GetLength(0), nPoints = Value.Values.GetLength(1);
			string[] labels = new string[nPoints];
			for (int p = 0; p < nPoints; p++) labels[p] = Legend[p] ?? (p + 1).ToString();
			bool horizontal = m_gallery == Gallery.Gantt;
			ZedGraph.Axis category = horizontal ? (ZedGraph.Axis)pane.YAxis : pane.XAxis;
			ZedGraph.Axis values = horizontal ? (ZedGraph.Axis)pane.XAxis : pane.YAxis;
			category.Type = AxisType.Text;
			category.Scale.TextLabels = labels;
			category.MajorTic.IsBetweenLabels = true;
			pane.XAxis.Title.IsVisible = false;
			pane.YAxis.Title.IsVisible = false;
			pane.XAxis.Scale.IsReverse = false;
			pane.YAxis.Scale.IsReverse = horizontal;
			values.Type = AxisType.Linear;
			values.Scale.Format = "N" + AxisY.LabelsFormat.Decimals;
			values.Scale.MagAuto = false;
			values.MajorGrid.IsVisible = true;
			pane.BarSettings.Base = horizontal ? BarBase.Y : BarBase.X;
			pane.BarSettings.Type = m_stacked == Stacked.Normal ? BarType.Stack : m_stacked == Stacked.Stacked100 ? BarType.PercentStack : BarType.Cluster;

			for (int s = 0; s < nSeries; s++)
			{
				PointPairList list = new PointPairList();
				for (int p = 0; p < nPoints; p++)
				{
					// A hidden value leaves a gap in a line; a bar of it has no length, so stacks stay whole.
					bool bars = m_gallery == Gallery.Bar || m_gallery == Gallery.Gantt;
					double v = Value.Values[s, p] == Hidden ? (bars ? 0 : PointPair.Missing) : Value.Values[s, p];
					if (horizontal) list.Add(v, p + 1); else list.Add(p + 1, v);
				}
				Color color = s < Series.Count ? Series[s].Color : Palette[s % Palette.Length];
				string name = SerLeg[s] ?? "";
				if (m_gallery == Gallery.Pie)
				{
					if (s > 0) continue;
					for (int p = 0; p < nPoints; p++)
						if (Value.Values[s, p] != Hidden)
							pane.AddPieSlice(Value.Values[s, p], Palette[p % Palette.Length], 0, labels[p]).LabelType = m_pointLabels ? PieLabelType.Name_Value : PieLabelType.Name;
				}
				else if (m_gallery == Gallery.Lines || m_gallery == Gallery.Area)
				{
					LineItem line = pane.AddCurve(name, list, color, SymbolType.Circle);
					if (m_gallery == Gallery.Area) line.Line.Fill = new Fill(Color.FromArgb(120, color));
				}
				else
				{
					BarItem bar = pane.AddBar(name, list, color);
					bar.Bar.Fill = m_chart3D ? new Fill(color, Color.White, color, horizontal ? 90f : 0f) : new Fill(color);
				}
			}
			if (m_pointLabels && (m_gallery == Gallery.Bar || m_gallery == Gallery.Gantt))
				BarItem.CreateBarLabels(pane, m_stacked != Stacked.No, "N" + AxisY.LabelsFormat.Decimals);
			pane.AxisChange();
			graph.Invalidate();
		}

		/// <summary>Shows the toolbar's commands.</summary>
		internal void BuildToolBar()
		{
			if (toolStrip == null) return;
			toolStrip.Items.Clear();
			foreach (int id in ToolBarObj.Items)
				if (id != 0 && Commands.Contains(id)) toolStrip.Items.Add(CreateItem(Commands[id], true));
		}

		ToolStripItem CreateItem(Command c, bool onToolBar)
		{
			Image picture = c.Picture >= 0 && c.Picture < Commands.Pictures.Count ? Commands.Pictures[c.Picture] : null;
			List<ToolStripItem> subItems = SubItems(c);
			ToolStripItem item;
			if (subItems != null && onToolBar)
			{
				ToolStripDropDownButton drop = new ToolStripDropDownButton(c.Text, picture);
				drop.DropDownItems.AddRange(subItems.ToArray());
				item = drop;
			}
			else if (subItems != null)
			{
				ToolStripMenuItem menu = new ToolStripMenuItem(c.Text, picture);
				menu.DropDownItems.AddRange(subItems.ToArray());
				item = menu;
			}
			else if (onToolBar)
			{
				ToolStripButton button = new ToolStripButton(c.Text, picture, (s, e) => Execute(c));
				button.Checked = c.Checked;
				item = button;
			}
			else
			{
				ToolStripMenuItem menu = new ToolStripMenuItem(c.Text, picture, (s, e) => Execute(c));
				menu.Checked = c.Checked;
				item = menu;
			}
			item.Enabled = c.Enabled;
			item.DisplayStyle = picture != null ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Text;
			return item;
		}

		List<ToolStripItem> SubItems(Command c)
		{
			List<ToolStripItem> items = new List<ToolStripItem>();
			if (c.ID == CmdGallery)
			{
				foreach (Gallery g in Enum.GetValues(typeof(Gallery)))
				{
					Gallery chosen = g;
					items.Add(new ToolStripMenuItem(g.ToString(), null, (s, e) => Gallery = chosen) { Checked = g == m_gallery });
				}
			}
			else if (c.ID == CmdColor)
			{
				for (int s = 0; s < Series.Count; s++)
				{
					SeriesAttributes series = Series[s];
					items.Add(new ToolStripMenuItem(SerLeg[s] ?? (s + 1).ToString(), null, (o, e) => ChooseColor(series)) { BackColor = series.Color });
				}
			}
			else if (c.Style == CommandStyle.DropDown)
			{
				foreach (ToolStripItem i in BuildMenu(c.SubCommandID).Items) items.Add(i);
			}
			else
			{
				return null;
			}
			return items;
		}

		ContextMenuStrip BuildMenu(List<int> ids)
		{
			ContextMenuStrip menu = new ContextMenuStrip();
			foreach (int id in ids)
				if (id != 0 && Commands.Contains(id)) menu.Items.Add(CreateItem(Commands[id], false));
			return menu;
		}

		void ChooseColor(SeriesAttributes series)
		{
			using (ColorDialog dialog = new ColorDialog())
			{
				dialog.Color = series.Color;
				if (dialog.ShowDialog(this) == DialogResult.OK) series.Color = dialog.Color;
			}
			BuildToolBar();
		}

		/// <summary>Runs a command the user chose: a toggle flips first; commands not built in go to UserCommand.</summary>
		void Execute(Command c)
		{
			if (c.Style == CommandStyle.Toggle) c.Checked = !c.Checked;
			switch (c.ID)
			{
				case CmdStacked: Stacked = c.Checked ? Stacked.Normal : Stacked.No; break;
				case Cmd3D: Chart3D = c.Checked; break;
				case CmdPointLabels: PointLabels = c.Checked; break;
				case CmdToolbar: ToolBar = c.Checked; break;
				case CmdCopyBitmap: Clipboard.SetImage(graph.GetImage()); break;
				case CmdCopyData: Clipboard.SetText(DataText()); break;
				default:
					if (UserCommand != null) UserCommand(this, new CommandUIEventArgs(c.ID));
					break;
			}
		}

		string DataText()
		{
			StringBuilder sb = new StringBuilder();
			for (int s = 0; s < Value.Values.GetLength(0); s++)
				sb.Append('\t').Append(SerLeg[s]);
			for (int p = 0; p < Value.Values.GetLength(1); p++)
			{
				sb.AppendLine().Append(Legend[p]);
				for (int s = 0; s < Value.Values.GetLength(0); s++)
					sb.Append('\t').Append(Value.Values[s, p] == Hidden ? "" : Value.Values[s, p].ToString());
			}
			return sb.ToString();
		}
	}
}
