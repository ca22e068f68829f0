using System;
using System.ComponentModel;
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;


namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type of Area.
	/// </summary>
	public class Converter_Area : StringConverter
	{

		#region Lifecycle-Methods
		/// <summary>
		/// constructor of Converter_Area.
		/// </summary>
		public Converter_Area()
		{
			// A factor of 1 means the stored value is shown and read back unchanged, in cm2.
			m_eingabeDimension = "cm2";
			m_dimFactor = 1;
		}
		#endregion

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <param name="destinationType">type of destination</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertTo( ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType )
		{
			// This needs a context whose descriptor is a DynamicPropertyDescriptor; it is not
			// null-checked.
			int decplaces = ((DynamicPropertyDescriptor)context.PropertyDescriptor).DecimalPlaces;
			if ( destinationType == typeof( System.String ) && value is double )
			{
				double dval =  (double)value ;
				string s = "";
				s=NBaseKonverter.DoubleStelleUmrandung(dval, decplaces);
				return (s +" "+ m_eingabeDimension);
			}
			return base.ConvertTo( context, culture, value, destinationType );
		}

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertFrom( ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value )
		{			
			if ( value is string )
			{					
				string s = OhneEingDim((string)value);
				double dwert = 0;
				System.Globalization.NumberFormatInfo nfi = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat;
				s = s.Replace(",", nfi.NumberDecimalSeparator);
				s = s.Replace(".", nfi.NumberDecimalSeparator);
				// Comma and point both become the culture decimal separator before parsing.
				dwert = double.Parse(s) * m_dimFactor;					
				return (object) dwert;
			} 
			return base.ConvertFrom( context, culture, value );
		}

		/// <summary>
		/// Hilfsfunktion, die die Einheiten abschneidet
		/// </summary>
		/// <returns>Wert ohne Nachsatz</returns>
		private string OhneEingDim(string source) 
		{
			// The cut stops at the unit and any separating space before it is dropped.
			// Without a unit text (no host to name it) there is nothing to cut off.
			int pos = m_eingabeDimension.Length == 0 ? -1 : source.IndexOf( m_eingabeDimension );
			if ( pos == -1 )
			{
				return source;
			}
			else 
			{
				return source.Substring( 0, pos).TrimEnd();
			}
				
		}

		#region Members
		/// <summary>
		/// The input particular representation for dimension of double.
		/// </summary>
		private string m_eingabeDimension;
		/// <summary>
		/// The dimension of type of double, it is used to convert when value from PropertyGridView calltoprop()
		/// </summary>
		private double m_dimFactor;
		#endregion
	}
}
