using System;
using System.Data;

namespace Dormebex.KostentachoGUI
{
	/// <summary>
	/// Typed DataSet of the quantity overview: one Massenuebersicht row per trade and unit with the
	/// summed quantity.
	/// </summary>
	public class massen : DataSet
	{
		private MassenuebersichtDataTable tableMassenuebersicht;

		public massen()
		{
			DataSetName = "massen";
			tableMassenuebersicht = new MassenuebersichtDataTable();
			Tables.Add(tableMassenuebersicht);
		}

		public MassenuebersichtDataTable Massenuebersicht { get { return tableMassenuebersicht; } }

		public class MassenuebersichtDataTable : DataTable
		{
			public MassenuebersichtDataTable() : base("Massenuebersicht")
			{
				GewerkColumn = Columns.Add("Gewerk", typeof(string));
				EinheitColumn = Columns.Add("Einheit", typeof(string));
				MengeColumn = Columns.Add("Menge", typeof(double));
			}

			public DataColumn GewerkColumn { get; private set; }
			public DataColumn EinheitColumn { get; private set; }
			public DataColumn MengeColumn { get; private set; }

			public MassenuebersichtRow NewMassenuebersichtRow() { return (MassenuebersichtRow)NewRow(); }

			public void AddMassenuebersichtRow(MassenuebersichtRow row) { Rows.Add(row); }

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder) { return new MassenuebersichtRow(builder); }

			protected override Type GetRowType() { return typeof(MassenuebersichtRow); }
		}

		public class MassenuebersichtRow : DataRow
		{
			private MassenuebersichtDataTable tableMassenuebersicht;

			internal MassenuebersichtRow(DataRowBuilder rb) : base(rb)
			{
				tableMassenuebersicht = (MassenuebersichtDataTable)Table;
			}

			public string Gewerk
			{
				get { return (string)this[tableMassenuebersicht.GewerkColumn]; }
				set { this[tableMassenuebersicht.GewerkColumn] = value; }
			}

			public string Einheit
			{
				get { return (string)this[tableMassenuebersicht.EinheitColumn]; }
				set { this[tableMassenuebersicht.EinheitColumn] = value; }
			}

			public double Menge
			{
				get { return (double)this[tableMassenuebersicht.MengeColumn]; }
				set { this[tableMassenuebersicht.MengeColumn] = value; }
			}
		}
	}
}
