using System;
using System.Globalization;
using System.ComponentModel;
using Dormebex.Resource;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters.IngBauCatalog
{
	/// <summary>
	///  To convert the catalog specified in Ingebau to display in PropertyGridView.
	/// </summary>
	public class Converter_Catalog_IngBau : StringConverter
	{
		/// <summary> Resource to getting text that is used for internationalization</summary>
		private static NemStringTable m_strTable = new NemStringTable("StringTable");
		///<summary> Text that is used to display all of catalog item in ComboBox in PropertyGridView </summary>
		protected string[] m_comboStrings;
		/// <summary> Index of text for ComboBox in PropertyGridView </summary>
		protected uint[] m_comboData;
		///<summary> Count of catalog item </summary>
		protected int m_comboCount;

		/// <summary>
		/// Constructor of class: Converter_Catalog_IngBau. 
		/// </summary>
		public Converter_Catalog_IngBau():base()
		{
			// The arrays stay null until InitComboValues is called, and GetString or GetData throw
			// before that.
			m_comboCount = 0;			
		}

		/// <summary>
		/// Returns text for ComboBox
		/// </summary>
		/// <param name="intid">ID For Combobox Text</param>
		/// <returns>Returns corresponding text</returns>
		public virtual string GetString(uint intid) 
		{
			for (int i = 0; i < m_comboCount; i++) 
			{
				if (intid == m_comboData[i])
				{
					return m_comboStrings[i];
				}
			}
			// An unknown ID falls back to the first entry, so every ID shows some text.
			return m_comboStrings[0];
		}

		/// <summary>
		/// Returns data for ComboBox
		/// </summary>
		/// <param name="comboString">Text for Combobox</param>
		/// <returns>ID for the respective combobox text</returns>
		public virtual uint GetData(string comboString)
		{
			for (int i = 0; i < m_comboCount; i++) 
			{
				// A null text here throws; an unknown text falls back to the first entry's ID.
				if (comboString.CompareTo(m_comboStrings[i])==0) 
				{
					return m_comboData[i];
				}
			}
			return m_comboData[0];
		}

		/// <summary> Sets the combobox text sequentially, from index 0 to n </summary>
		/// <param name="cbstr">Text for ComboBox</param>
		public void InitComboValues(string[] cbstr) 
		{
			if (cbstr == null || cbstr.Length == 0) 
			{
				// An empty or null list is replaced by one entry: the text from the string table,
				// with ID 0.
				m_comboCount = 1;
				string[] tmpstr = new string[m_comboCount];
				uint[] tmpdata = new uint[m_comboCount];
				tmpstr[0] = m_strTable.GetString("ParT_str_0001");
				tmpdata[0] = 0;
				InitComboValues(tmpstr,tmpdata);
				return;
			}
			m_comboCount = cbstr.Length;
			uint[] data = new uint[m_comboCount];
			for (uint i = 0; i < m_comboCount; i++) 
			{
				// Without explicit IDs each entry's ID is its position.
				data[i] = i;
			}
			InitComboValues(cbstr,data);
		}

		/// <summary>
		/// Sets the combobox text with the specified data value
		/// </summary>
		/// <param name="cbstr">The string for ComboBox</param>
		/// <param name="cbdata">The index of the string for ComboBox</param>
		public void InitComboValues(string[] cbstr, uint[] cbdata) 
		{
			if (cbstr == null || cbstr.Length == 0) 
			{
				m_comboCount = 1;
				cbstr = new string[m_comboCount];
				cbdata = new uint[m_comboCount];
				cbstr[0] = m_strTable.GetString("ParT_str_0001");
				cbdata[0] = 0;
			}
			m_comboCount = cbstr.Length;
			m_comboStrings = new string[m_comboCount];
			m_comboData = new uint[m_comboCount];			
			for (uint i = 0; i < m_comboCount; i++) 
			{
				// When IDs are missing or too few, the position is used as the ID. The IDs are not
				// checked for duplicates, and with duplicates GetString returns the first match.
				if (cbdata == null || i >= cbdata.Length ) 
				{
					m_comboData[i] = i;
				} 
				else 
				{
					m_comboData[i] = cbdata[i];
				}
				m_comboStrings[i] = cbstr[i];
			}
		}
		
		/// <summary>
		/// Interface function to get standard value of property.
		/// </summary>
		/// <param name="context">The description of property</param>
		/// <returns>Return true</returns>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}
		
		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <param name="destinationType">type of destination</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{
			if (destinationType == typeof(System.String) && value is uint) 
			{
				return GetString((uint)value);
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture,object value) 
		{
			if (value is string) 
			{
				return GetData((string)value);
			}
			return base.ConvertFrom(context, culture, value);
		}

		/// <summary>
		/// Interface function to get standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>collection of string values</returns>
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
		{
			// The choices are the IDs, not the texts; ConvertTo turns each one into its text for
			// the list.
			return new StandardValuesCollection(m_comboData);
		}
		
		/// <summary>
		/// Interface function to get standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>always true</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			return true;
		}
	}
}
