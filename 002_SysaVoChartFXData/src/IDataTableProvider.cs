using System;
using System.Data;
using System.ComponentModel;
using System.Collections;

namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Summary description for DataTableProvider.
	/// </summary>
	public sealed class DataTableProvider: SysaVo.ChartFX.Base.IDataProvider
	{
		private System.Data.DataTable dataTable;
		private int position;
		private System.Collections.IEnumerator enumerator;

		/// <summary>
		/// Initializes a new instance of the <see cref="DataTableProvider"/> class.
		/// </summary>
		public DataTableProvider()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="DataTableProvider"/> class set up to access the data from the specified <see cref="System.Data.DataTable"/> object.
		/// </summary>
		/// <param name="dt"><see cref="System.Data.DataTable"/> object to access.</param>
		public DataTableProvider( DataTable dt )
		{
			DataTable = dt;
		}

		/// <summary>
		/// Gets or sets the <see cref="System.Data.DataTable"/> object representing the data source accessed by the <see cref="DataTableProvider"/>.
		/// </summary>
		public System.Data.DataTable DataTable
		{
			// Setting the table resets the enumerator. A null table throws NullReferenceException.
			get { return dataTable; }
			set 
			{
				dataTable = value;
				position = 0;
				enumerator = dataTable.Rows.GetEnumerator();
			}
		}

		object SysaVo.ChartFX.Base.IDataProvider.Current
		{
			// Only valid after MoveNext has returned true.
			get { return enumerator.Current;  }
		}

		PropertyDescriptorCollection SysaVo.ChartFX.Base.IDataProvider.GetItemProperties()
		{
			int index;
			DataColumnCollection dcc = dataTable.Columns;
			int count = dcc.Count;
			PropertyDescriptor[] properties = new PropertyDescriptor[count];
			for(index = 0; index < count; ++index)
				properties[index] = new DataTableColumnDescriptor(dcc[index], index);
			return new PropertyDescriptorCollection(properties);
		}

		int SysaVo.ChartFX.Base.IDataProvider.Position
		{
			get { return position; }
			// Only 0 is honoured, as a rewind; any other value is stored but does not move the
			// enumerator.
			set { position = value; if(position == 0) enumerator.Reset(); }
		}

		int SysaVo.ChartFX.Base.IDataProvider.Count
		{
			get { return dataTable.Rows.Count; }
		}

		bool SysaVo.ChartFX.Base.IDataProvider.MoveNext()
		{
			return enumerator.MoveNext();
		}

		SysaVo.ChartFX.Base.DataProviderFlags SysaVo.ChartFX.Base.IDataProvider.Flags
		{
			get {  return ( SysaVo.ChartFX.Base.DataProviderFlags.SupportsStrictTypes ); }
		}
	}

	/// <summary>
	/// Summary description for DataTableColumnDescriptor.
	/// </summary>
	internal sealed class DataTableColumnDescriptor: SysaVo.ChartFX.Base.BasicDescriptor
	{
		private DataColumn col;
		private int index;

		/// <summary>
		/// Initializes a new instance of the <see cref="DataTableColumnDescriptor"/> class.
		/// </summary>
		/// <param name="col">The col.</param>
		/// <param name="index">The index.</param>
		public DataTableColumnDescriptor(DataColumn col, int index):
			base(col.ColumnName)
		{
			this.col = col;
			this.index = index;
		}
		/// <summary>
		/// Gets the type of the property.
		/// </summary>
		public override Type PropertyType
		{
			get { return col.DataType; }
		}
	
		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue(object obj)
		{
			DataRow row = (DataRow) obj;
			// Reads by column ordinal, which matches the index assigned in GetItemProperties.
			return row[index];
		}
	}


}
