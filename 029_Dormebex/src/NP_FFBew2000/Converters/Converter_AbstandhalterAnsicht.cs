using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.NP_FFBew2000.Converters
{
	/// <summary>
	/// View of a spacer (AnsichtVonVorne): "von vorne" (true) or "von der Seite" (false), by the
	/// texts of NP_FFBew2000StringTable.
	/// </summary>
	public class Converter_AbstandhalterAnsicht : BooleanConverter
	{
		private static Dormebex.Resource.NemStringTable m_strTable =
			new Dormebex.Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is bool)
				return m_strTable.GetString((bool)value ? "IDS_ANSICHT_VORNE" : "IDS_ANSICHT_SEITE");
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				if ((string)value == m_strTable.GetString("IDS_ANSICHT_VORNE")) return true;
				if ((string)value == m_strTable.GetString("IDS_ANSICHT_SEITE")) return false;
			}
			return base.ConvertFrom(context, culture, value);
		}
	}
}
