using System;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Resources;
using Dormebex.KostentachoGUI;
using SysaVo.ChartFX;
using SysaVo.ChartFX.Base;
using SysaVo.ChartFX.Data;
using Xunit;

// The form keeps KTacho.resources in the host's USR folder, which the installation's registry
// names outside the host: the tests point it at a folder of their own, one test at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class KostentachoTests : IDisposable
{
	const string InstallRoot = "Software\\Dormebex\\Dormerio\\2008.0\\InstallRoot";
	readonly string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ktacho-" + Guid.NewGuid().ToString("N"), "USR")).FullName;
	readonly string oldDir = Environment.CurrentDirectory;
	readonly object oldDataPath = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(InstallRoot).GetValue("DataPath");

	public KostentachoTests()
	{
		Microsoft.Win32.Registry.LocalMachine.CreateSubKey(InstallRoot).SetValue("DataPath", Path.GetDirectoryName(dir));
		Environment.CurrentDirectory = dir;
	}

	public void Dispose()
	{
		Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(InstallRoot);
		if (oldDataPath == null) key.DeleteValue("DataPath", false); else key.SetValue("DataPath", oldDataPath);
		Environment.CurrentDirectory = oldDir;
		Directory.Delete(Path.GetDirectoryName(dir), true);
	}

	static string E(string id, int gewerk, double menge, string einheit, double preis, string material)
	{
		return string.Format(System.Globalization.CultureInfo.InvariantCulture,
			"<Element><Allright_Bauteil_ID>{0}</Allright_Bauteil_ID><Gewerk>{1}</Gewerk><Menge>{2}</Menge><Einheit>{3}</Einheit><Einheitspreis>{4}</Einheitspreis><Material>{5}</Material></Element>",
			id, gewerk, menge, einheit, preis, material);
	}

	string Write(string name, string date, params string[] elements)
	{
		string file = Path.Combine(dir, name);
		File.WriteAllText(file, "<Kostentachometer>" + (date == null ? "" : "<Project><name>Haus</name><erstelltvon>Planer</erstelltvon><erstelltam>" + date + "</erstelltam></Project>")
			+ string.Concat(elements) + "</Kostentachometer>");
		return file;
	}

	string Quantities()
	{
		return Write("m.xml", "01.02.2008", E("W1", 1, 10, "m3", 100, "C25"), E("W2", 1, 5, "m3", 100, "C25"),
			E("W2", 1, 20, "m2", 10, "Schalung"), E("D1", 2, 3, "t", 1000, "BSt"));
	}

	static Chart ChartOf(KostentachoForm form) { return form.Controls.OfType<Chart>().Single(); }

	static int Series(Chart chart, string key) { return Enumerable.Range(0, chart.Series.Count).Single(i => chart.SerKey[i] == key); }

	[Fact]
	public void QuantitiesAreSummedByTradeAndUnit()
	{
		using (KostentachoForm form = new KostentachoForm())
		{
			Assert.True(form.InitializeDataSet(Quantities()));
			Chart chart = ChartOf(form);
			Assert.Equal(new[] { "Gewerk 1", "Gewerk 2" }, new[] { chart.Legend[0], chart.Legend[1] });
			Assert.Equal(15, chart.Value[Series(chart, "m3"), 0]);
			Assert.Equal(20, chart.Value[Series(chart, "m2"), 0]);
			Assert.Equal(3, chart.Value[Series(chart, "t"), 1]);
			Assert.Equal(Chart.Hidden, chart.Value[Series(chart, "t"), 0]);
		}
	}

	[Fact]
	public void UpdateReplacesTheElementsOfEachPartAndDropsZeroQuantities()
	{
		using (KostentachoForm form = new KostentachoForm())
		{
			form.InitializeDataSet(Quantities());
			Assert.True(form.UpdateDataSet(Write("u.xml", "02.02.2008", E("W2", 1, 7, "m3", 100, "C25"), E("D1", 2, 0, "t", 1000, "BSt"))));
			Chart chart = ChartOf(form);
			Assert.Equal(17, chart.Value[Series(chart, "m3"), 0]);
			Assert.Equal(1, chart.Legend.Count);
			Assert.DoesNotContain("t", Enumerable.Range(0, chart.Series.Count).Select(i => chart.SerKey[i]));
		}
	}

	[Fact]
	public void UpdateThatLeavesNoElementClosesTheChart()
	{
		KostentachoForm form = new KostentachoForm();
		form.InitializeDataSet(Write("m.xml", "01.02.2008", E("W1", 1, 10, "m3", 100, "C25")));
		Assert.False(form.UpdateDataSet(Write("u.xml", "02.02.2008", E("W1", 1, 0, "m3", 100, "C25"))));
		Assert.True(form.IsDisposed);
	}

	[Fact]
	public void PricesAreTotalledByTradeLargestFirst()
	{
		using (ResourceWriter settings = new ResourceWriter("KTacho.resources"))
			settings.AddResource("ShowPrices", true);
		using (KostentachoForm form = new KostentachoForm())
		{
			form.InitializeDataSet(Quantities());
			Chart chart = ChartOf(form);
			Assert.Equal(new[] { "Gewerk 2", "Gewerk 1" }, new[] { chart.Legend[0], chart.Legend[1] });
			Assert.Equal(3000, chart.Value[0, 0]);
			Assert.Equal(1700, chart.Value[0, 1]);
			Assert.Equal("Gesamtbetrag: " + 4700.0.ToString("N2") + " EUR", chart.Titles[0].Text);
		}
	}

	[Fact]
	public void SettingsAreSavedOnCloseAndReadOnStart()
	{
		KostentachoForm form = new KostentachoForm();
		form.InitializeDataSet(Quantities());
		form.Show();
		Chart chart = ChartOf(form);
		chart.Series[Series(chart, "t")].Color = Color.Black;
		chart.Gallery = Gallery.Bar;
		form.Close();
		using (KostentachoForm again = new KostentachoForm())
		{
			again.InitializeDataSet(Quantities());
			Chart chart2 = ChartOf(again);
			Assert.Equal(Gallery.Bar, chart2.Gallery);
			Assert.Equal(Color.Black.ToArgb(), chart2.Series[Series(chart2, "t")].Color.ToArgb());
		}
	}

	[Fact]
	public void UnreadableSettingsAreDiscarded()
	{
		File.WriteAllText("KTacho.resources", "no resources");
		using (new KostentachoForm())
			Assert.False(File.Exists("KTacho.resources"));
	}

	[Fact]
	public void QuantityFileWithoutProjectIsRefused()
	{
		using (KostentachoForm form = new KostentachoForm())
			Assert.Throws<IndexOutOfRangeException>(() => form.InitializeDataSet(Write("m.xml", null, E("W1", 1, 10, "m3", 100, "C25"))));
	}

	[Fact]
	public unsafe void ExportRunsTheChartOnItsOwnThreadAndFeedsIt()
	{
		ElraRenParameter parameter = new ElraRenParameter { scaleX = 1, scaleY = 1 };
		Assert.Equal(0, Kostentacho.Start(&parameter, Quantities()));
		Assert.True(Kostentacho.Update(Write("u.xml", "02.02.2008", E("W2", 1, 7, "m3", 100, "C25"))));
		Assert.Equal(0, Kostentacho.Close());
		Assert.False(Kostentacho.Update(Quantities()));
		Assert.True(File.Exists("KTacho.resources"));
	}

	[Fact]
	public unsafe void ExportReportsAFileItCannotRead()
	{
		ElraRenParameter parameter = new ElraRenParameter { scaleX = 1, scaleY = 1 };
		Assert.Equal(-1, Kostentacho.Start(&parameter, Path.Combine(dir, "missing.xml")));
	}

	static DataTable Quantities(params object[] rows)
	{
		DataTable table = new DataTable();
		table.Columns.Add("Gewerk", typeof(string));
		table.Columns.Add("Einheit", typeof(string));
		table.Columns.Add("Menge", typeof(double));
		for (int i = 0; i < rows.Length; i += 3) table.Rows.Add(rows[i], rows[i + 1], rows[i + 2]);
		return table;
	}

	static CrosstabDataProvider Crosstab(DataTable table)
	{
		CrosstabDataProvider crosstab = new CrosstabDataProvider();
		crosstab.DataSource = new DataTableProvider(table);
		crosstab.DataType[0] = CrosstabDataType.RowHeading;
		crosstab.DataType[1] = CrosstabDataType.ColumnHeading;
		crosstab.DataType[2] = CrosstabDataType.Value;
		return crosstab;
	}

	[Fact]
	public void CrosstabPivotsATableIntoTheChart()
	{
		Chart chart = new Chart();
		chart.DataSourceSettings.DataSource = Crosstab(Quantities("Rohbau", "m3", 10.0, "Rohbau", "t", 2.0, "Ausbau", "m2", 30.0));
		Assert.Equal(new[] { "m3", "t", "m2" }, new[] { chart.SerLeg[0], chart.SerLeg[1], chart.SerLeg[2] });
		Assert.Equal(new[] { "Rohbau", "Ausbau" }, new[] { chart.Legend[0], chart.Legend[1] });
		Assert.Equal(10, chart.Value[0, 0]);
		Assert.Equal(2, chart.Value[1, 0]);
		Assert.Equal(30, chart.Value[2, 1]);
		Assert.Equal(Chart.Hidden, chart.Value[2, 0]);
	}

	[Fact]
	public void CrosstabWithoutColumnHeadingIsRefused()
	{
		CrosstabDataProvider crosstab = Crosstab(Quantities("Rohbau", "m3", 10.0));
		crosstab.DataType[1] = CrosstabDataType.NotUsed;
		Exception e = Assert.Throws<Exception>(() => ((IDataProvider)crosstab).GetItemProperties());
		Assert.Equal("ColumnHeading datatype has not been defined", e.Message);
	}

	[Fact]
	public void CrosstabRowWithoutRowHeadingIsRefused()
	{
		IDataProvider crosstab = Crosstab(Quantities(DBNull.Value, "m3", 10.0));
		crosstab.GetItemProperties();
		crosstab.MoveNext();
		Exception e = Assert.Throws<Exception>(() => crosstab.Current);
		Assert.Equal("RowHeading data is required", e.Message);
	}

	[Fact]
	public void CrosstabLeavesOutAnEmptyPartOfAJoinedRowHeading()
	{
		// A second row heading column whose value is empty in one row: that part is left out.
		DataTable table = new DataTable();
		table.Columns.Add("Gewerk", typeof(string));
		table.Columns.Add("Geschoss", typeof(int));
		table.Columns.Add("Einheit", typeof(string));
		table.Columns.Add("Menge", typeof(double));
		table.Rows.Add("Rohbau", DBNull.Value, "m3", 10.0);
		table.Rows.Add("Ausbau", 2, "m2", 30.0);
		CrosstabDataProvider crosstab = new CrosstabDataProvider();
		crosstab.DataSource = new DataTableProvider(table);
		crosstab.DataType[0] = CrosstabDataType.RowHeading;
		crosstab.DataType[1] = CrosstabDataType.RowHeading;
		crosstab.DataType[2] = CrosstabDataType.ColumnHeading;
		crosstab.DataType[3] = CrosstabDataType.Value;
		Chart chart = new Chart();
		chart.DataSourceSettings.DataSource = crosstab;
		Assert.Equal(new[] { "Rohbau", "Ausbau2" }, new[] { chart.Legend[0], chart.Legend[1] });
	}

	[Fact]
	public void CrosstabOfListsTakesAMissingColumnHeading()
	{
		// Columns given as lists, the unit's first value missing: its series takes the null heading's text.
		CrosstabDataProvider crosstab = new CrosstabDataProvider();
		crosstab.DataSource = new ListProvider(new object[] { new[] { "Rohbau", "Ausbau" }, new[] { null, "m2" }, new[] { 10.0, 30.0 } });
		crosstab.DataType[0] = CrosstabDataType.RowHeading;
		crosstab.DataType[1] = CrosstabDataType.ColumnHeading;
		crosstab.DataType[2] = CrosstabDataType.Value;
		Chart chart = new Chart();
		chart.DataSourceSettings.DataSource = crosstab;
		Assert.Equal(new[] { "Other", "m2" }, new[] { chart.SerLeg[0], chart.SerLeg[1] });
		Assert.Equal(10, chart.Value[0, 0]);
		Assert.Equal(30, chart.Value[1, 1]);
	}
}
