using System;
using System.Data;
using System.ComponentModel;
using System.Collections;

namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Summary description for DataViewProvider.
	/// </summary>
	public sealed class DataViewProvider: SysaVo.ChartFX.Base.IDataProvider
	{
		private System.Data.DataView dataView;
		private int position;
		private System.Collections.IEnumerator enumerator;
		
		/// <summary>
		/// Initializes a new instance of the <see cref="DataViewProvider"/> class.
		/// </summary>
		public DataViewProvider()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="DataViewProvider"/> class set up to access the data from the specified <see cref="System.Data.DataView"/> object.
		/// </summary>
		/// <param name="dv"><see cref="System.Data.DataView"/> object to access.</param>
		public DataViewProvider( DataView dv )
		{
			DataView = dv;
		}

		/// <summary>
		/// Gets or sets the <see cref="System.Data.DataView"/> object representing the data source accessed by the <see cref="DataViewProvider"/>.
		/// </summary>
		public System.Data.DataView DataView
		{
			get { return dataView; }
			set 
			{
				dataView = value;
				position = 0;
				// Enumerates DataRowView items in the view's sort and filter order, not the
				// table's row order.
				enumerator = dataView.GetEnumerator();
			}
		}

		object SysaVo.ChartFX.Base.IDataProvider.Current
		{
			get { return enumerator.Current; }
		}

		PropertyDescriptorCollection SysaVo.ChartFX.Base.IDataProvider.GetItemProperties()
		{
			int index;
			// The schema comes from the underlying table's columns; the view does not hide any of
			// them.
			DataColumnCollection dataColCol = dataView.Table.Columns;
			int nColCount = dataColCol.Count;
			PropertyDescriptor[] properties = new PropertyDescriptor[nColCount];
			for(index = 0; index < nColCount; ++index)
				properties[index] = new DataViewColumnDescriptor(dataColCol[index], index);
			return new PropertyDescriptorCollection(properties);
		}

		int SysaVo.ChartFX.Base.IDataProvider.Position
		{
			get { return position;  }
			set 
			{ 
				position = value; 
				// Only 0 rewinds the enumerator; other values are stored but ignored.
				if(position == 0) enumerator.Reset();
			}
		}

		int SysaVo.ChartFX.Base.IDataProvider.Count
		{
			get { return dataView.Count;  }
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
	/// Summary description for DataViewColumnDescriptor.
	/// </summary>
	internal sealed class DataViewColumnDescriptor: SysaVo.ChartFX.Base.BasicDescriptor
	{
		private DataColumn col;
		private int index;

		/// <summary>
		/// Initializes a new instance of the <see cref="DataViewColumnDescriptor"/> class.
		/// </summary>
		/// <param name="col">The col.</param>
		/// <param name="index">The index.</param>
		public DataViewColumnDescriptor(DataColumn col, int index):
			base(col.ColumnName)
		{
			this.col = col;
			this.index = index;
		}
		/// <summary>
		/// Gets the type of the property.
		/// </summary>
		public override Type PropertyType{
			get { return col.DataType; }
		}
	
		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue(object obj)
		{
			DataRowView row = (DataRowView) obj;
			return row[index];
		}
	}
}
