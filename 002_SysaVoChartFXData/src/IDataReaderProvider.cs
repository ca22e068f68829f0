using System;
using System.Data;
using System.ComponentModel;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Summary description for DataReaderProvider.
	/// </summary>
	public sealed class DataReaderProvider: SysaVo.ChartFX.Base.IDataProvider
	{
		private int m_count;
		private System.Data.IDataReader m_dataReader;

		/// <summary>
		/// Initializes a new instance of the <see cref="DataReaderProvider"/> class.
		/// </summary>
		public DataReaderProvider()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="DataReaderProvider"/> class set up to access the data from the specified <see cref="System.Data.IDataReader"/> object.
		/// </summary>
		/// <param name="dataReader"><see cref="System.Data.IDataReader"/> object to access.</param>
		public DataReaderProvider(System.Data.IDataReader dataReader)
		{
			m_dataReader = dataReader;
		}

		/// <summary>
		/// Gets or sets the <see cref="System.Data.IDataReader"/> object representing the data source accessed by the <see cref="DataReaderProvider"/>.
		/// </summary>
		public System.Data.IDataReader DataReader
		{
			get { return m_dataReader; }
			set { m_dataReader = value; }
		}

		/// <summary>
		/// The reader itself is the current record; descriptors read its columns by ordinal.
		/// </summary>
		object SysaVo.ChartFX.Base.IDataProvider.Current
		{
			get { return m_dataReader; }
		}


		PropertyDescriptorCollection SysaVo.ChartFX.Base.IDataProvider.GetItemProperties()
		{
			int i=0;
			// The schema table has one row per result column, in ordinal order, so i matches the
			// reader ordinal.
			System.Data.DataTable dt = m_dataReader.GetSchemaTable();
			PropertyDescriptor[] aCollection = new PropertyDescriptor[dt.Rows.Count];
			
			foreach (DataRow row in dt.Rows)
			{
				aCollection[i] = new DataReaderDescriptor((string) row["ColumnName"], i, (Type) row["DataType"]);
				i++;
			}

			return new PropertyDescriptorCollection(aCollection);
		}

		int SysaVo.ChartFX.Base.IDataProvider.Position
		{
			get { return -1; }
			set {  }
		}

		int SysaVo.ChartFX.Base.IDataProvider.Count
		{
			get { return -1;  }
		}

		/// <summary>
		/// Read advances the reader forward only, so the data can be enumerated once. m_count is
		/// incremented but never read.
		/// </summary>
		bool SysaVo.ChartFX.Base.IDataProvider.MoveNext()
		{
			m_count++;
			return m_dataReader.Read();
		}

		SysaVo.ChartFX.Base.DataProviderFlags SysaVo.ChartFX.Base.IDataProvider.Flags
		{
			get {  return ( SysaVo.ChartFX.Base.DataProviderFlags.SupportsStrictTypes ); }
		}
	}

	/// <summary>
	/// Summary description for DataReaderDescriptor.
	/// </summary>
	internal sealed class DataReaderDescriptor: SysaVo.ChartFX.Base.TypedDescriptor
	{
		int m_nColumn;

		/// <summary>
		/// Initializes a new instance of the <see cref="DataReaderDescriptor"/> class.
		/// </summary>
		/// <param name="sName">Name of the s.</param>
		/// <param name="nColumn">The n column.</param>
		/// <param name="type">The type.</param>
		public DataReaderDescriptor(string sName, int nColumn, Type type): base(sName, type)
		{
			m_nColumn = nColumn;
		}

		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue(object obj)
		{
			System.Data.IDataReader dr = (System.Data.IDataReader) obj;
			return dr.GetValue(m_nColumn);
		}
	}
}
