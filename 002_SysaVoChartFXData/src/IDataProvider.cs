using System;
using System.Collections;
using System.ComponentModel;

namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Summary description for CrosstabDataProvider.
	/// </summary>
	public class CrosstabDataProvider: 
		SysaVo.ChartFX.Base.IDataProviderEx
	{
		private System.Globalization.CultureInfo m_Culture;
		private string m_sDateFormat;
		private SysaVo.ChartFX.Base.IDataProvider m_ds;
		private int m_nMembers;
		internal bool valueIsNull;
		internal bool iniValueIsNull;
		private CrosstabDataTypeCollection m_aDataType;
		private PropertyDescriptorCollection m_coll;
		private bool m_fXValue;
		private string m_sSeparator;
		internal double valueNumber;
		internal double iniValueNumber;//opening 
		internal object currentRowValue;
		private string m_sRowHeading;
		internal int columnIndex;
		internal int rowIndex;
		private Hashtable m_aPointLabels;
		private Hashtable m_aHeadings;
		private TypeCode m_typeValue;
		private TypeCode m_typeIniValue;
		private TypeCode[] m_aTypeCodes;
		private bool m_fSetup;
		private bool m_fMultipleRowHeadings;
		private TypeCode m_typeRowHeading;
		private SysaVo.ChartFX.Base.DataType[] m_aDataTypes;
		private string m_sNullColumnHeading;
		private bool m_fIniValue;

		/// <summary>
		/// Initializes a new instance of the <see cref="CrosstabDataProvider"/> class, configured with default parameters.
		/// </summary>
		/// <remarks>
		/// For more detailed information, see also the list of <see cref="CrosstabDataProvider"/> properties.
		/// </remarks>
		public CrosstabDataProvider()
		{
			// Culture used for numeric parsing, number formatting and the default date pattern; it
			// stays "en-US" unless Culture is set.
			m_Culture = new System.Globalization.CultureInfo("en-US");
			m_sDateFormat = null;
			m_fXValue = false;
			m_ds = null;
			m_nMembers = 0;
			m_aDataType = null;
			m_coll = null;
			m_sSeparator = null;
			valueNumber = 0;
			iniValueNumber = 0;
			currentRowValue = null;
			m_sRowHeading = null;
			rowIndex = -1;
			columnIndex = -1;
			m_aPointLabels = new Hashtable();
			m_aHeadings = new Hashtable();
			m_fSetup = false;
			m_aTypeCodes = null;
			m_fMultipleRowHeadings = false;
			m_aDataTypes = null;
			// Heading text used for a null or DBNull column heading when series names are reported
			// in the second GetItemProperties pass.
			m_sNullColumnHeading = "Other";
			valueIsNull = false;
			iniValueIsNull = false;
			m_fIniValue = false;
		}

		/// <summary>
		/// Format string that should be used for formatting dates used as row and column headings. If <see langword="null"/>, 
		/// the characters will be returned without any formatting.
		/// </summary>
		public string DateFormat
		{
			get { return m_sDateFormat; }
			set { m_sDateFormat = value; }
		}

		/// <summary>
		/// <see cref="System.Globalization.CultureInfo"/> object representing the culture value that will be used for formatting the data it retrieves.
		/// </summary>
		public System.Globalization.CultureInfo Culture
		{
			get { return m_Culture; }
			set { m_Culture = value; }
		}

		/// <summary>
		/// If <see langword="true"/> and a single row heading is used, the row heading is supplied as X value instead of as label.
		/// </summary>
		public bool XValue
		{
			get { return m_fXValue; }
			set { m_fXValue = value; }
		}

		/// <summary>
		/// Gets or sets the null column heading.
		/// </summary>
		/// <value>The null column heading.</value>
		public string NullColumnHeading
		{
			get { return m_sNullColumnHeading; }
			set { m_sNullColumnHeading = value; }
		}

		/// <summary>
		/// Gets or sets the data source.
		/// </summary>
		public SysaVo.ChartFX.Base.IDataProvider DataSource
		{
			get { return m_ds; }
			set { m_ds = value;	}
		}

		/// <summary>
		/// Gets or sets the data type.
		/// </summary>
		public CrosstabDataTypeCollection DataType
		{
			get { 
				if (m_aDataType == null)
				{
					m_aDataType = new CrosstabDataTypeCollection();
				}
				return m_aDataType;
			}
		}

		/// <summary>
		/// If not <see langword="null"/>, multiple fields defined as <see cref="CrosstabDataType.RowHeading"/> will be concatenated together using this text and a space to form the row heading name. If <see langword="null"/>, only the first field defined as a <see cref="CrosstabDataType.RowHeading"/> is used.
		/// </summary>
		public string Separator
		{
			get { return m_sSeparator; }
			set { m_sSeparator = value; }
		}

		/// <summary>
		/// Called once per source row. It pivots the row into series and point indices plus values,
		/// and returns this provider so CrosstabDescriptor can read them back.
		/// </summary>
		object SysaVo.ChartFX.Base.IDataProvider.Current
		{
			get 
			{
				object obj;
				object current;
				object value;
				object label;
				object olabel;
				object iniValue;
				int i;
				
				PropertyDescriptor prop;
				string sRowHeading;

				System.Text.StringBuilder sb = new System.Text.StringBuilder(256);
				sb.Length = 0;
				olabel = null;
				label = null;
				value = null;
				iniValue = null;
				// Reset on every row so a null in one row does not carry over to the next.
				valueIsNull = false;
				iniValueIsNull = false;

				// m_coll and m_nMembers must already be filled by GetItemProperties; before that
				// the loop below does not run.
				current = m_ds.Current;
				
				for (i=0; i<m_nMembers; i++)
				{
					prop = m_coll[i];
					obj = prop.GetValue(current);
					
					switch(m_aDataType[i])
					{
						// A column flagged both RowHeading and ColumnHeading is skipped entirely.
						case CrosstabDataType.RowHeading | CrosstabDataType.ColumnHeading:
							continue;
						// The ColumnHeading value is the series key passed to SetSeries, despite
						// the local name.
						case CrosstabDataType.ColumnHeading:
							iniValue = obj;
							break;
						case CrosstabDataType.RowHeading:
							if (m_fMultipleRowHeadings)
							{
								// Null parts are left out of the joined heading, so rows with
								// different nulls can give the same key.
								if (obj == null || obj == System.DBNull.Value) continue;
								
								if (sb.Length != 0 && m_sSeparator != null && m_sSeparator != "")
								{
									sb.Append(m_sSeparator);
								}
								
								// Format uses m_aTypeCodes[i], so the column order must match the
								// one captured in GetItemProperties.
								sb.Append(Format(obj, i));
							} 
							else 
							{
								olabel = obj;
							}
							break;
						case CrosstabDataType.Value:
							value = obj;
							break;
						// The IniValue column goes to 'label', which is later converted into
						// iniValueNumber.
						case CrosstabDataType.IniValue:
							label = obj;
							break;
					}
				}
				
				// A row must carry a row heading: with a joined heading it must be non-empty;
				// otherwise olabel must be neither null nor DBNull.
				if (sb.Length == 0)
					if (olabel == null || olabel == System.DBNull.Value)
						throw (new Exception("RowHeading data is required"));
				
				
				// Row headings become point indices in order of first appearance. For example,
				// rows A, B, A give points 0, 1, 0.
				if (m_fMultipleRowHeadings)
				{
					sRowHeading = sb.ToString();
					SetRowHeading(sRowHeading);
				}
				else
				{
					SetRowHeading(olabel);
				}
				// Series indices work the same way: the first new column heading gets 0, the next
				// new one gets 1, and so on.
				SetSeries(iniValue);

				// A null value gives a null Y value (a gap) instead of 0; valueNumber keeps the
				// previous row's number but is not read.
				if (value == null || value == System.DBNull.Value)
				{
					valueIsNull = true;
				}
				else
				{
					valueNumber = ConvertTo(m_typeValue, value);
				}

				if (m_fIniValue)
				{
					if (label == null || label == System.DBNull.Value)
					{
						iniValueIsNull = true;
					}
					else
					{
						iniValueNumber = ConvertTo(m_typeIniValue, label);
					}
				}
				return this;
			}
		}

		/// <summary>
		/// This method has two phases. The first call validates the mapping and returns the fixed
		/// Series/Point/Value/Label(/IniValue) schema. Every later call returns one descriptor per
		/// series heading seen so far, indexed by series number.
		/// </summary>
		PropertyDescriptorCollection SysaVo.ChartFX.Base.IDataProvider.GetItemProperties()
		{
			if (!m_fSetup)
			{
				// The date pattern must be fixed before any row heading is formatted.
				if (m_sDateFormat == null) m_sDateFormat = m_Culture.DateTimeFormat.ShortDatePattern;

				// Setup throws if no RowHeading, ColumnHeading or Value column is mapped, and sets
				// m_fIniValue, which the array sizes below depend on.
				Setup();
				
				m_coll = m_ds.GetItemProperties();

				int nColumns = m_coll.Count;
				// Every source column is visited. Columns past the end of DataType read as
				// NotUsed.
				m_nMembers = m_coll.Count;
				m_aTypeCodes = new TypeCode[nColumns];
				
				bool bRowHeadingFound = false;
				Type rowType = null;
				for (int i=0; i<nColumns; i++)
				{
					PropertyDescriptor prop = m_coll[i];
					m_aTypeCodes[i] = Type.GetTypeCode(prop.PropertyType);
					// If several columns carry the same role, the last one's type wins for Value
					// and IniValue.
					if (m_aDataType[i] == CrosstabDataType.Value) 
						m_typeValue = m_aTypeCodes[i];
					if (m_aDataType[i] == CrosstabDataType.IniValue) 
						m_typeIniValue = m_aTypeCodes[i];
					if (m_aDataType[i] == CrosstabDataType.RowHeading)
					{
						if (bRowHeadingFound)
						{
							// Only the first RowHeading column's type is kept. A second one
							// switches labels to joined strings.
							m_fMultipleRowHeadings = true;
						} 
						else 
						{
							m_typeRowHeading = m_aTypeCodes[i];
							rowType = prop.PropertyType;
							bRowHeadingFound = true;
						}
					}
				}

				PropertyDescriptor[] aCollection;

				aCollection = new PropertyDescriptor[m_fIniValue ? 5 : 4];
				aCollection[0] = new CrosstabDescriptor("Series", typeof(int));
				aCollection[1] = new CrosstabDescriptor("Point", typeof(int));
				aCollection[2] = new CrosstabDescriptor("Value", typeof(double));
				// XValue applies only with a single row heading. Joined headings are always string
				// labels. The column's own type is kept so that dates or numbers pass through.
				aCollection[3] = new CrosstabDescriptor((m_fXValue && !m_fMultipleRowHeadings) ? "XValue" : "Label", m_fMultipleRowHeadings ? typeof(string) : rowType);
				if (m_fIniValue) aCollection[4] = new CrosstabDescriptor("IniValue", typeof(double));

				// After this, the provider stays in the second phase for its lifetime; changing
				// settings later has no effect on the schema.
				m_fSetup = true;
				return new PropertyDescriptorCollection(aCollection);
			}
			else
			{
				// Every heading index from 0 to Count-1 is assigned exactly once, so the array has
				// no holes.
				PropertyDescriptor[] aCollection = new PropertyDescriptor[m_aHeadings.Count];
				int nPos;
				foreach (object obj in m_aHeadings.Keys)
				{
					nPos = (int)m_aHeadings[obj];
					aCollection[nPos] = new CrosstabDescriptor(
						obj != null && obj != System.DBNull.Value ? obj.ToString() : m_sNullColumnHeading,
						typeof(string));
				}
				return new PropertyDescriptorCollection(aCollection);
			}
		}

		/// <summary>
		/// Position and Count are not supported; -1 signals an unknown length, so the consumer must
		/// iterate with MoveNext.
		/// </summary>
		int SysaVo.ChartFX.Base.IDataProvider.Position
		{
			get { return -1;  }
			set { }
		}

		int SysaVo.ChartFX.Base.IDataProvider.Count
		{
			get	{ return -1; }
		}

		bool SysaVo.ChartFX.Base.IDataProvider.MoveNext()
		{
			// Any exception from the underlying source ends the iteration quietly instead of
			// propagating.
			try
			{
				return m_ds.MoveNext();
			}
			catch
			{
				return false;
			}
		}

		SysaVo.ChartFX.Base.DataProviderFlags SysaVo.ChartFX.Base.IDataProvider.Flags
		{
			get {  return ( SysaVo.ChartFX.Base.DataProviderFlags.SupportsStrictTypes
				| SysaVo.ChartFX.Base.DataProviderFlags.SupportsCollections 
				| SysaVo.ChartFX.Base.DataProviderFlags.SupportsHierarchies
				| SysaVo.ChartFX.Base.DataProviderFlags.SupportsColumnMetadata
				| SysaVo.ChartFX.Base.DataProviderFlags.SupportsSingleRelation ); }
		}

		#region IDataProviderEx Members

		object SysaVo.ChartFX.Base.IDataProviderEx.GetObjectEx(SysaVo.ChartFX.Base.DataProviderEx objectEx)
		{
			switch (objectEx)
			{
				case SysaVo.ChartFX.Base.DataProviderEx.DataTypes:
					return GetDataTypes();
				default:
					return null;
			}
		}

		/// <summary>
		/// Gets the data types.
		/// </summary>
		private SysaVo.ChartFX.Base.DataType[] GetDataTypes()
		{
			// The array is cached after the first call, but its slots are rewritten on each call
			// so they follow the current XValue setting.
			if (m_aDataTypes == null)
			{
				m_aDataTypes = new SysaVo.ChartFX.Base.DataType[m_fIniValue ? 5 : 4];
			}
			m_aDataTypes[0] = SysaVo.ChartFX.Base.DataType.Series;
			m_aDataTypes[1] = SysaVo.ChartFX.Base.DataType.DataPoint;
			m_aDataTypes[2] = SysaVo.ChartFX.Base.DataType.YValue;
			// These slots must stay aligned with the descriptor order built in GetItemProperties.
			if (m_fXValue && !m_fMultipleRowHeadings)
			{
				m_aDataTypes[3] = SysaVo.ChartFX.Base.DataType.XValue;
			}
			else
			{
				m_aDataTypes[3] = SysaVo.ChartFX.Base.DataType.Label;
			}
			if (m_fIniValue)
			{
				m_aDataTypes[4] = SysaVo.ChartFX.Base.DataType.Open;
			}

			return m_aDataTypes;
		}

		#endregion

		/// <summary>
		/// Sets the series.
		/// </summary>
		/// <param name="val">The val.</param>
		private void SetSeries(object val)
		{
			// Hashtable keys use Equals/GetHashCode, so equal boxed values share an index. A null
			// key is stored as DBNull, since the Hashtable does not accept null keys.
			if (val == null) val = System.DBNull.Value;
			if (m_aHeadings.ContainsKey(val))
			{
				columnIndex = (int) m_aHeadings[val];
			}
			else
			{
				columnIndex = m_aHeadings.Count;
				m_aHeadings.Add(val, columnIndex);
			}
		}

		/// <summary>
		/// Sets the row heading.
		/// </summary>
		/// <param name="val">The val.</param>
		private void SetRowHeading( object val )
		{
			if (m_aPointLabels.ContainsKey(val))
			{
				rowIndex = (int) m_aPointLabels[val];
			}
			else
			{
				rowIndex = m_aPointLabels.Count;
				m_aPointLabels.Add(val, rowIndex);
			}
			// val must be non-null here; the Current getter enforces this before calling.
			m_sRowHeading = val.ToString();
			currentRowValue = val;
		}

		/// <summary>
		/// Setups this instance.
		/// </summary>
		private void Setup()
		{
			bool fRowHeadingFound = false;
			bool fColHeadingFound = false;
			bool fValueFound = false;
			
			// Only roles set explicitly in DataType count; if none were set, m_aDataType is still
			// null here.
			int nColumns = m_aDataType.Count;
			for (int i=0; i<nColumns; i++)
			{
				if (m_aDataType[i] == CrosstabDataType.RowHeading) 
				{
					fRowHeadingFound = true;
				} 
				else if (m_aDataType[i] == CrosstabDataType.ColumnHeading) 
				{
					fColHeadingFound = true;
				} 
				else if (m_aDataType[i] == CrosstabDataType.Value) 
				{
					fValueFound = true;
				} 
				else if (m_aDataType[i] == CrosstabDataType.IniValue) 
				{
					m_fIniValue = true;
				} 
			}
			
			if (!fRowHeadingFound) throw new Exception("RowHeading datatype has not been defined");
			if (!fColHeadingFound) throw new Exception("ColumnHeading datatype has not been defined");
			if (!fValueFound) throw new Exception("Value datatype has not been defined");			
		}

		/// <summary>
		/// Converts to.
		/// </summary>
		/// <param name="type">The type.</param>
		/// <param name="obj">The obj.</param>
		private double ConvertTo(TypeCode type, object obj)
		{
			// The type code comes from the column's declared type, so a value of a different
			// runtime type makes the cast throw InvalidCastException.
			switch (type)
			{
				case TypeCode.Boolean:
					return ((bool)obj ? 1 : 0);
				case TypeCode.Byte:
					return (byte)obj;
				case TypeCode.Char:
					return (char)obj;
				case TypeCode.DateTime:
					// A date becomes an OLE Automation date, where the whole days count from 30
					// Dec 1899 and the fraction is the time of day.
					return ((DateTime)obj).ToOADate();
				case TypeCode.Decimal:
					return Decimal.ToDouble((decimal)obj);
				case TypeCode.Double:
					return (double) obj;
				case TypeCode.Int16:
					return (Int16) obj;
				case TypeCode.Int32:
					return (Int32) obj;
				case TypeCode.Int64:
					return (Int64) obj;
				case TypeCode.SByte:
					return (sbyte) obj;
				case TypeCode.Single:
					return (Single) obj;
				case TypeCode.String:
					// Parsed with the configured culture. For example, "1,5" under "de-DE" gives
					// 1.5, but under "en-US" it gives 15.
					return Double.Parse((string) obj, m_Culture);
				case TypeCode.UInt16:
					return (UInt16) obj;
				case TypeCode.UInt32:
					return (UInt32) obj;
				case TypeCode.UInt64:
					return (UInt64) obj;
				default:
					// Unsupported types, such as Object, map to 0 rather than failing.
					return 0;
			}
		}

		/// <summary>
		/// Formats the specified object.
		/// </summary>
		/// <param name="val">The val.</param>
		/// <param name="nColumn">The n column.</param>
		private string Format(object val, int nColumn)
		{
			switch (m_aTypeCodes[nColumn])
			{
				case TypeCode.String:
					return val.ToString();
				case TypeCode.Int32:
					return ((int) val).ToString(m_Culture);
				case TypeCode.Double:
					return ((double) val).ToString(m_Culture);
				case TypeCode.Int16:
					return ((Int16) val).ToString(m_Culture);
				case TypeCode.Single:
					return ((float) val).ToString(m_Culture);
				case TypeCode.Byte:
					return ((byte) val).ToString(m_Culture);
				case TypeCode.Boolean:
					return ((bool) val).ToString(m_Culture);
				case TypeCode.DateTime:
					// m_sDateFormat defaults to the culture's short date pattern when setup runs.
					return ((System.DateTime) val).ToString(m_sDateFormat, m_Culture);
			}
			return val.ToString();
		}

		#region CrosstabDataTypeCollection  
		/// <summary>
		/// Crosstab Data Type Collection
		/// </summary>
		public sealed class CrosstabDataTypeCollection : System.Collections.ICollection
		{
			private System.Collections.ArrayList m_alDataTypes;

			/// <summary>
			/// Initializes a new instance of the <see cref="CrosstabDataProvider.CrosstabDataTypeCollection"/> class.
			/// </summary>
			public CrosstabDataTypeCollection()
			{
				m_alDataTypes = new ArrayList();
			}

			/// <summary>
			/// Gets or sets the <see cref="CrosstabDataType"/> at the specified index.
			/// </summary>
			public CrosstabDataType this[int index]
			{
				get 
				{
					// Indices beyond the stored list read as NotUsed, so only columns with a role
					// need to be set.
					return (index < m_alDataTypes.Count) ? (CrosstabDataType)m_alDataTypes[index] : CrosstabDataType.NotUsed; 
				}
				set
				{
					// Setting a high index pads the gap with NotUsed, so roles can be assigned in
					// any order.
					if (index >= m_alDataTypes.Count)
					{
						for (int i = m_alDataTypes.Count; i <= index; i++)
						{
							m_alDataTypes.Add(CrosstabDataType.NotUsed);
						}
					}
					m_alDataTypes[index] = value;
				}
			}
			void System.Collections.ICollection.CopyTo(System.Array array, int index)
			{
				m_alDataTypes.CopyTo(array, index);
			}

			/// <summary>
			/// Gets the number of elements contained in the <see cref="T:System.Collections.ICollection"></see>.
			/// </summary>
			/// <returns>The number of elements contained in the <see cref="T:System.Collections.ICollection"></see>.</returns>
			public int Count
			{
				get { return m_alDataTypes.Count; }
			}

			/// <summary>
			/// Gets a value indicating whether access to the <see cref="T:System.Collections.ICollection"></see> is synchronized (thread-safe).
			/// </summary>
			/// <returns>true if access to the <see cref="T:System.Collections.ICollection"></see> is synchronized (thread-safe); otherwise, false.</returns>
			bool System.Collections.ICollection.IsSynchronized
			{
				get { return m_alDataTypes.IsSynchronized; }
			}

			/// <summary>
			/// Gets an object that can be used to synchronize access to the <see cref="T:System.Collections.ICollection"></see>.
			/// </summary>
			/// <returns>An object that can be used to synchronize access to the <see cref="T:System.Collections.ICollection"></see>.</returns>
			object System.Collections.ICollection.SyncRoot
			{
				get { return m_alDataTypes.SyncRoot; }
			}

			/// <summary>
			/// Returns an enumerator that can iterate through a collection.
			/// </summary>
			/// <returns>An <see cref="T:System.Collections.IEnumerator"></see> that can be used to iterate through the collection.</returns>
			System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
			{
				return m_alDataTypes.GetEnumerator();
			}

			/// <summary>
			/// CopyTo the specified array.
			/// </summary>
			/// <param name="array">The array.</param>
			/// <param name="index">The index.</param>
			public void CopyTo(CrosstabDataType[] array, int index)
			{
				m_alDataTypes.CopyTo(array, index);
			}
		}
		#endregion //CrosstabDataTypeCollection

	}

	/// <summary>
	/// Crosstab descriptor class
	/// </summary>
	internal class CrosstabDescriptor: SysaVo.ChartFX.Base.TypedDescriptor
	{
		string m_sName;
		SysaVo.ChartFX.Base.DataType m_nDataId;

		/// <summary>
		/// Initializes a new instance of the <see cref="CrosstabDescriptor"/> class.
		/// </summary>
		/// <param name="sName">Name of the S.</param>
		/// <param name="type">The type.</param>
		public CrosstabDescriptor(string sName, Type type): base(sName, type)
		{
			m_sName = sName;
			switch (m_sName)
			{
				case "Series":
					m_nDataId = SysaVo.ChartFX.Base.DataType.Series;
					break;
				case "Point":
					m_nDataId = SysaVo.ChartFX.Base.DataType.DataPoint;
					break;
				case "Value":
					m_nDataId = SysaVo.ChartFX.Base.DataType.YValue;
					break;
				// XValue shares the Label role here; the distinction reaches the chart only
				// through GetDataTypes.
				case "Label":
				case "XValue":
					m_nDataId = SysaVo.ChartFX.Base.DataType.Label;
					break;
				case "IniValue":
					m_nDataId = SysaVo.ChartFX.Base.DataType.Open;
					break;
				default:
					break;
			}
		}

		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue (object obj)
		{
			CrosstabDataProvider cp = (CrosstabDataProvider)obj;
			switch (m_nDataId)
			{
				case SysaVo.ChartFX.Base.DataType.Series:
					return cp.columnIndex;
				case SysaVo.ChartFX.Base.DataType.DataPoint:
					return cp.rowIndex;
				case SysaVo.ChartFX.Base.DataType.YValue:
					// A null value is returned as null rather than 0, so the chart can show a gap.
					return cp.valueIsNull ? null : (object) cp.valueNumber;
				case SysaVo.ChartFX.Base.DataType.Open:
					return cp.iniValueIsNull ? null : (object) cp.iniValueNumber;
				case SysaVo.ChartFX.Base.DataType.Label:
					return cp.currentRowValue;
				default:
					throw (new Exception("Invalid Crosstab datatype"));
			}
		}
	}
}
