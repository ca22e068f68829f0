using System;
using System.ComponentModel;
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type of percent.
	/// </summary>
	public class Converter_Percent : StringConverter
	{
		/// The input particular representation for dimension of double.
		private string m_eingabeDimension;
		/// The dimension of type of double, it is used to convert when value from PropertyGridView calltoprop()
		private double m_dimFactor;

		#region Lifecycle-Methods
		
		/// <summary>
		/// constructor
		/// </summary>
		public Converter_Percent()
		{
			// The unit text is stripped on input by cutting at the first "%", so a value typed
			// with or without the sign parses alike.
			m_eingabeDimension = "%";
			m_dimFactor = 1.0;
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
			// This casts without a null check, so the converter needs a context whose descriptor
			// is a DynamicPropertyDescriptor.
			int decplaces = ((DynamicPropertyDescriptor)context.PropertyDescriptor).DecimalPlaces;
			if ( destinationType == typeof( System.String ) && value is double )
			{
				double dval =  (double)value ;
				string s = "";
				s=NBaseKonverter.DoubleStelleUmrandung(dval, decplaces );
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
				// The cut keeps the space before "%", which double.Parse ignores as trailing white
				// space.
				string s = OhneEingDim((string)value);
				double dwert = 0;
				System.Globalization.NumberFormatInfo nfi = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat;
				// Both comma and point become the culture separator, so "12,5" and "12.5" both
				// parse as 12.5; a thousands separator typed by the user is treated as a decimal
				// point instead.
				s = s.Replace(",", nfi.NumberDecimalSeparator);
				s = s.Replace(".", nfi.NumberDecimalSeparator);
				// A factor of 1.0 means the stored value is the percentage itself, so 12.5 is kept
				// as 12.5 and not as 0.125.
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
			// Without a unit text (no host to name it) there is nothing to cut off.
			int pos = m_eingabeDimension.Length == 0 ? -1 : source.IndexOf( m_eingabeDimension );
			if ( pos == -1 )
			{
				return source;
			}
			else 
			{
				return source.Substring( 0, pos);
			}
				
		}
	}
}
