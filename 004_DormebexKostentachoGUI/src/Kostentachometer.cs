using System;
using System.Data;

namespace Dormebex.KostentachoGUI
{
	/// <summary>
	/// Typed DataSet of the quantity XML the host writes: the project it comes from and one Element
	/// row per quantity of a building part (Allright_Bauteil_ID), by trade, unit and material.
	/// </summary>
	public class Kostentachometer : DataSet
	{
		private ElementDataTable tableElement;
		private ProjectDataTable tableProject;

		public Kostentachometer()
		{
			DataSetName = "Kostentachometer";
			tableElement = new ElementDataTable();
			Tables.Add(tableElement);
			tableProject = new ProjectDataTable();
			Tables.Add(tableProject);
		}

		public ElementDataTable Element { get { return tableElement; } }

		public ProjectDataTable Project { get { return tableProject; } }

		public class ElementDataTable : DataTable
		{
			public ElementDataTable() : base("Element")
			{
				Allright_Bauteil_IDColumn = Columns.Add("Allright_Bauteil_ID", typeof(string));
				GewerkColumn = Columns.Add("Gewerk", typeof(int));
				MengeColumn = Columns.Add("Menge", typeof(double));
				EinheitColumn = Columns.Add("Einheit", typeof(string));
				EinheitspreisColumn = Columns.Add("Einheitspreis", typeof(double));
				MaterialColumn = Columns.Add("Material", typeof(string));
			}

			public DataColumn Allright_Bauteil_IDColumn { get; private set; }
			public DataColumn GewerkColumn { get; private set; }
			public DataColumn MengeColumn { get; private set; }
			public DataColumn EinheitColumn { get; private set; }
			public DataColumn EinheitspreisColumn { get; private set; }
			public DataColumn MaterialColumn { get; private set; }

			public ElementRow NewElementRow() { return (ElementRow)NewRow(); }

			public void AddElementRow(ElementRow row) { Rows.Add(row); }

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder) { return new ElementRow(builder); }

			protected override Type GetRowType() { return typeof(ElementRow); }
		}

		public class ElementRow : DataRow
		{
			private ElementDataTable tableElement;

			internal ElementRow(DataRowBuilder rb) : base(rb)
			{
				tableElement = (ElementDataTable)Table;
			}

			public string Allright_Bauteil_ID
			{
				get { return (string)this[tableElement.Allright_Bauteil_IDColumn]; }
				set { this[tableElement.Allright_Bauteil_IDColumn] = value; }
			}

			public int Gewerk
			{
				get { return (int)this[tableElement.GewerkColumn]; }
				set { this[tableElement.GewerkColumn] = value; }
			}

			public double Menge
			{
				get { return (double)this[tableElement.MengeColumn]; }
				set { this[tableElement.MengeColumn] = value; }
			}

			public string Einheit
			{
				get { return (string)this[tableElement.EinheitColumn]; }
				set { this[tableElement.EinheitColumn] = value; }
			}

			public double Einheitspreis
			{
				get { return (double)this[tableElement.EinheitspreisColumn]; }
				set { this[tableElement.EinheitspreisColumn] = value; }
			}

			public string Material
			{
				get { return (string)this[tableElement.MaterialColumn]; }
				set { this[tableElement.MaterialColumn] = value; }
			}
		}

		public class ProjectDataTable : DataTable
		{
			public ProjectDataTable() : base("Project")
			{
				nameColumn = Columns.Add("name", typeof(string));
				erstelltvonColumn = Columns.Add("erstelltvon", typeof(string));
				erstelltamColumn = Columns.Add("erstelltam", typeof(string));
			}

			public DataColumn nameColumn { get; private set; }
			public DataColumn erstelltvonColumn { get; private set; }
			public DataColumn erstelltamColumn { get; private set; }

			protected override DataRow NewRowFromBuilder(DataRowBuilder builder) { return new ProjectRow(builder); }

			protected override Type GetRowType() { return typeof(ProjectRow); }
		}

		public class ProjectRow : DataRow
		{
			private ProjectDataTable tableProject;

			internal ProjectRow(DataRowBuilder rb) : base(rb)
			{
				tableProject = (ProjectDataTable)Table;
			}

			public string name
			{
				get { return (string)this[tableProject.nameColumn]; }
				set { this[tableProject.nameColumn] = value; }
			}

			public string erstelltvon
			{
				get { return (string)this[tableProject.erstelltvonColumn]; }
				set { this[tableProject.erstelltvonColumn] = value; }
			}

			public string erstelltam
			{
				get { return (string)this[tableProject.erstelltamColumn]; }
				set { this[tableProject.erstelltamColumn] = value; }
			}
		}
	}
}
