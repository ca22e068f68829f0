/*
 * Groups the three property sets of one table cell for a property grid: General, shown first, is
 * the TableCellGeneral passed to the base constructor, and SectionsI and SectionsII are a
 * TableCellSequence and a TableCellList created with the entry.
 */
using System.Resources;
using System.ComponentModel;
using System.Drawing.Design;

using Dormebex.PropertyGrid;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
	public class TableCellEntry : IdEntry
	{
		private TableCellSequence	m_Sequence;
		private TableCellList		m_List;

		[Browsable(true)]
		[PropertyOrder(1)]
		[GlobalizedProperty( DisplayNameId = "9700382_5")]
		public TableCellGeneral General
		{
			// Casts the base's CellID back to TableCellGeneral; the constructor supplies one, and
			// the cast throws InvalidCastException if CellID ever holds another type.
			get { return (TableCellGeneral)CellID; }
		}

		[PropertyOrder(2)]
		[GlobalizedProperty( DisplayNameId = "9700546_1")]
		[Browsable(true)]
		public TableCellSequence SectionsI
		{
			get{ return m_Sequence; }
		}

		[PropertyOrder(3)]
		[GlobalizedProperty( DisplayNameId = "9700546_2")]
		[Browsable(true)]
		public TableCellList SectionsII
		{
			get { return m_List; }
		}

		public TableCellEntry()
			:
			base(new TableCellGeneral())
		{
			m_Sequence	= new TableCellSequence();
			m_List		= new TableCellList();
		}
	}
}
