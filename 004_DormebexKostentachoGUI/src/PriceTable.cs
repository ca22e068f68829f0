using System;
using System.Data;

namespace Dormebex.KostentachoGUI
{
	/// <summary>
	/// Typed DataSet of the price views: one Preistabelle row per bar, a trade or material and its
	/// total price.
	/// </summary>
	public class PriceTable : DataSet
	{
		private PreistabelleDataTable tablePreistabelle;

		public PriceTable()
		{
			DataSetName = "PriceTable";
			tablePreistabelle = new PreistabelleDataTable();
			Tables.Add(tablePreistabelle);
		}

		public PreistabelleDataTable Preistabelle { get { return tablePreistabelle; } }

		public class PreistabelleDataTable : DataTable
		{
			public PreistabelleDataTable() : base("Preistabelle")
			{
				GewerkColumn = Columns.Add("Gewerk", typeof(string));
				GesamtpreisColumn = Columns.Add("Gesamtpreis", typeof(double));
			}

			public DataColumn GewerkColumn { get; private set; }
			public DataColumn GesamtpreisColumn { get; private set; }

			public PreistabelleRow NewPreistabelleRow() { return (PreistabelleRow)NewRow(); }

			public void AddPreistabelleRow(PreistabelleRow row) { Rows.Add(row); }

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder) { return new PreistabelleRow(builder); }

			protected override Type GetRowType() { return typeof(PreistabelleRow); }
		}

		public class PreistabelleRow : DataRow
		{
			private PreistabelleDataTable tablePreistabelle;

			internal PreistabelleRow(DataRowBuilder rb) : base(rb)
			{
				tablePreistabelle = (PreistabelleDataTable)Table;
			}

			public string Gewerk
			{
				get { return (string)this[tablePreistabelle.GewerkColumn]; }
				set { this[tablePreistabelle.GewerkColumn] = value; }
			}

			public double Gesamtpreis
			{
				get { return (double)this[tablePreistabelle.GesamtpreisColumn]; }
				set { this[tablePreistabelle.GesamtpreisColumn] = value; }
			}
		}
	}
}
