/*
 * Converts bools to and from the yes and no texts of a StringTable resource in the running
 * assembly, loaded once into a static field. The text handling applies only when a descriptor
 * context is given; otherwise BooleanConverter's behavior is used.
 */
using System;
using System.Reflection;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Resources;
using System.Globalization;

namespace Dormebex.UITypeEditors
{
	/// <summary>
	/// Zusammenfassung für __CheckBoxConverter.
	/// </summary>
	public class __CheckBoxConverter : BooleanConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType)
		{
			if (destType == typeof(string) && value is bool && context != null)
			{
				if ((bool)value)
				{
					return m_strTable.GetString("__COMBO_BOX_YES");
				}
				else
				{
					return m_strTable.GetString("__COMBO_BOX_NO");
				}
			}

			return base.ConvertTo(context, culture, value, destType);
		}

		public override object ConvertFrom (ITypeDescriptorContext context, CultureInfo culture, object value) 
		{
			if (value is string && context != null)
			{
				// Any string that does not compare equal to the yes text, including the no text or
				// an empty string, converts to false.
				if (((string)value).CompareTo(m_strTable.GetString("__COMBO_BOX_YES"))==0)
				{
					return true;
				}
				else
				{
					return false;
				}
				
			}
			
			return base.ConvertFrom (context, culture, value);    			
		}
	

		private static Dormebex.Resource.NemStringTable	m_strTable	= new Dormebex.Resource.NemStringTable (System.Reflection.Assembly.GetExecutingAssembly(), "StringTable");

	}
}
