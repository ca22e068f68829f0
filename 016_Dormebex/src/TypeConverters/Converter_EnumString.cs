using System;
using System.Collections;
using System.Globalization;
using System.ComponentModel;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for enum of string.<BR><BR>
	///  This class supply the possibility, that an enum can display the pointed string(that locate in
	///  resource) in PropertyGridView.<BR>
	///  The important thin G is to add the pair of enum - string for this converter with addPair() in its
	///  constructor.
	/// </summary>
	public class Converter_EnumString : EnumConverter 
	{
		#region Lifecycle-Methods
		/// <summary>
		/// constructor of Converter_EnumString class.
		/// </summary>
		/// <param name="type"></param>
		public Converter_EnumString(Type type) : base(type) 
		{
			m_EnumString = new Hashtable();
			m_StandardData = new ArrayList();
		}
		#endregion

		#region Helper-Methods

		/// <summary>
		/// Add all pairs of enum-string in the constructor of derived class from this class. 
		/// </summary>
		/// <param name="key">enum value</param>
		/// <param name="value">string that will display on UI</param>
		protected void addPair(object key, string value)
		{
			// Hashtable.Add throws on a duplicate enum value, so each value may be paired only
			// once.
			m_EnumString.Add(key,value);
			// The list keeps the order in which pairs are added, and that order is the drop-down
			// order.
			m_StandardData.Add(key);
		}

		#endregion

		#region Members

		private Hashtable m_EnumString;
		private ArrayList m_StandardData;

		#endregion

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value) 
		{
			// Text not in the table goes to the base enum converter, so enum member names are
			// still accepted.
			if (value is string && m_EnumString.ContainsValue((string)value))
			{
				IDictionaryEnumerator ide = m_EnumString.GetEnumerator();
				
				while (ide.MoveNext())
				{
					// If two values share a text, which key is returned depends on hashtable
					// order.
					if ((string)ide.Value == (string)value)
					{
						return ide.Key;
					}
				}
			}
			return base.ConvertFrom(context, culture, value);
		}
		
		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <param name="destType">type of destination</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType) 
		{
			// A null value here makes ContainsKey throw.
			if (destType == typeof(String) && m_EnumString.ContainsKey(value))
			{
				return m_EnumString[value];
			}
			return base.ConvertTo(context, culture, value, destType);
		}
		
		/// <summary>
		/// interface function
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>true</returns>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}
		
		/// <summary>
		/// interface function
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>true</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			// The list is exclusive, so only the paired values can be picked.
			return true;
		}
		
		/// <summary>
		/// interface function
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>true</returns>
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
		{
			return new StandardValuesCollection(m_StandardData);
		}
		
	}
}
