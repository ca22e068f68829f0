using System;
using System.Data;
using System.ComponentModel;
using System.Collections;
using System.Reflection;
using SysaVo.ChartFX.Base;

namespace SysaVo.ChartFX.Data
{
	/// <summary>
	/// Summary description for ListProvider.
	/// </summary>
	public sealed class ListProvider: SysaVo.ChartFX.Base.IDataProvider
	{
		private int m_position;
		private System.Collections.IList m_list;
		private int m_nMaxCollectionCount;
		private bool m_fCollectionOfCollection;
		internal System.Globalization.CultureInfo cultureInfo;

		/// <summary>
		/// Initializes a new instance of the <see cref="ListProvider"/> class.
		/// </summary>
		public ListProvider()
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="ListProvider"/> class set up to access the data from the specified <see cref="System.Collections.IList"/> object.
		/// </summary>
		/// <param name="list"><see cref="System.Collections.IList"/> object to access.</param>
		public ListProvider(System.Collections.IList list)
		{
			this.cultureInfo = null;
			List = list;
		}

		/// <summary>
		/// Gets or sets the <see cref="System.Collections.IList"/> object representing the data source accessed by the <see cref="ListProvider"/>.
		/// </summary>
		public System.Collections.IList List
		{
			get { return m_list; }
			set 
			{ 
				m_list = value; 
				// -1 places the cursor before the first item, so the first MoveNext lands on 0.
				m_position = -1;
				m_fCollectionOfCollection = false;
			}
		}

		object SysaVo.ChartFX.Base.IDataProvider.Current
		{
			get 
			{ 
				if (!m_fCollectionOfCollection)
				{
					return m_list[m_position];
				}
				else
				{
					// In column mode, the row index is the current record; each ListItemDescriptor
					// indexes its own inner list with it.
					return m_position;
				}
			}
		}

		PropertyDescriptorCollection SysaVo.ChartFX.Base.IDataProvider.GetItemProperties()
		{
			int i;
			int nCount;
			PropertyDescriptor[] aCollection;

			// The first element decides the layout, so an empty list throws here.
			object objFirst = m_list[0];
			IList listFirst = objFirst as IList;
			if (listFirst != null)
			{
				aCollection = new PropertyDescriptor[m_list.Count];
				i = 0;
				int nMaxCollectionCount = 0;
				foreach (object obj in m_list)
				{
					IList list = obj as IList;
					if (list != null)
					{
						// The type defaults to the first item's type, then is replaced by the
						// first non-null, non-DBNull item. If there is no first item or it is
						// null, the default is object.
						Type type = (list.Count > 0 && list[0] != null) ? list[0].GetType() : typeof(object);
						foreach (object objCurr in list)
						{
							if (objCurr != null && objCurr != System.DBNull.Value)
							{
								type = objCurr.GetType();
								break;
							}
						}
						// ++i makes the names 1-based: Field1, Field2 and so on. A non-list
						// element leaves its slot null.
						aCollection[i] = new ListItemDescriptor(string.Format(cultureInfo, "Field{0}", ++i), type, list);
						// The row count is the longest inner list. Shorter lists return null past
						// their end.
						nMaxCollectionCount = Math.Max(nMaxCollectionCount, list.Count);
					}
				}
				m_fCollectionOfCollection = true;
				m_nMaxCollectionCount = nMaxCollectionCount;
			}
			else
			{
				Type type = objFirst.GetType();
				// Objects are exposed through their public properties; primitives and strings
				// become a single Field0 column.
				if (Type.GetTypeCode(type) == TypeCode.Object)
				{
					PropertyInfo[] properties = type.GetProperties();
					nCount = properties.Length;

					aCollection = new PropertyDescriptor[nCount];

					for (i=0; i<nCount; i++)
					{
						aCollection[i] = new ListPropertyDescriptor(this, properties[i]);
					}
				}
				else
				{
					aCollection = new PropertyDescriptor[1];
					aCollection[0] = new TypedDescriptor("Field0", type);
				}

				m_nMaxCollectionCount = m_list.Count;
			}
			
			return new PropertyDescriptorCollection(aCollection);
		}

		int SysaVo.ChartFX.Base.IDataProvider.Position
		{
			get { return m_position; }
			set { m_position = value; }
		}

		int SysaVo.ChartFX.Base.IDataProvider.Count
		{
			get { return m_nMaxCollectionCount; }
		}

		/// <summary>
		/// The loop ends when the position reaches the count, so GetItemProperties must run first
		/// to set m_nMaxCollectionCount.
		/// </summary>
		bool SysaVo.ChartFX.Base.IDataProvider.MoveNext()
		{
			m_position++;
			if (m_position == m_nMaxCollectionCount)
			{
				return false;
			}
			else
			{
				return true;
			}
		
		}

		SysaVo.ChartFX.Base.DataProviderFlags SysaVo.ChartFX.Base.IDataProvider.Flags
		{
			get {  return ( SysaVo.ChartFX.Base.DataProviderFlags.Primitives ); }
		}
	}

	/// <summary>
	/// List item descriptor class
	/// </summary>
	internal sealed class ListItemDescriptor: SysaVo.ChartFX.Base.TypedDescriptor
	{
		private IList m_listVert;

		/// <summary>
		/// Initializes a new instance of the <see cref="ListItemDescriptor"/> class.
		/// </summary>
		/// <param name="sName">Name of the s.</param>
		/// <param name="type">The type.</param>
		/// <param name="list">The list.</param>
		public ListItemDescriptor(string sName, Type type, IList list): base(sName, type)
		{
			m_listVert = list;
		}

		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue(object obj)
		{
			int index = (int) obj;
			if (index >= m_listVert.Count)
			{
				return null;
			}
			else
			{
				return m_listVert[index];
			}
		}
	}

	/// <summary>
	/// List property descriptor class
	/// </summary>
	internal sealed class ListPropertyDescriptor: SysaVo.ChartFX.Base.TypedDescriptor
	{
		private PropertyInfo m_propInfo;
		private ListProvider m_provider;

		/// <summary>
		/// Initializes a new instance of the <see cref="ListPropertyDescriptor"/> class.
		/// </summary>
		/// <param name="provider">The provider.</param>
		/// <param name="propInfo">The prop info.</param>
		public ListPropertyDescriptor(ListProvider provider, PropertyInfo propInfo):
			base(propInfo.Name, propInfo.PropertyType)
		{
			m_propInfo = propInfo;
			m_provider = provider;
		}

		/// <summary>
		/// Gets the value.
		/// </summary>
		/// <param name="obj">The obj.</param>
		public override object GetValue(object obj)
		{
			// The culture is passed to the property getter; it is null unless set internally.
			return m_propInfo.GetValue(obj, BindingFlags.Default, null, null, m_provider.cultureInfo);
		}
	}
}
