using System;
using System.ComponentModel;
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  To convert value for property in property grid control to type: Area/Length.
	/// </summary>
	public class Converter_As : StringConverter
	{
		/// <summary>
		///  The input particular representation for dimension of double.
		/// </summary>
		private string m_eingabeDimension;
		/// <summary>
		///  The dimension of type of double, it is used to convert when value from PropertyGridView calltoprop()
		/// </summary>
		private double m_dimFactor;

		#region Lifecycle-Methods
		/// <summary>
		/// Constructor of Converter_As.
		/// </summary>
		public Converter_As() : base()
		{
			// Stored values are per millimetre; a factor of 10 shows them per centimetre, for
			// example 0.5 shows as 5 cm2/m.
			m_eingabeDimension = "cm2/m";
			m_dimFactor = 10;
		}
		#endregion

		/// <summary>
		///  Convertor function to convert value from/to PropertyGridView.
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
				double dwert =  (double)value * m_dimFactor ;
				string s = "";
				s = NBaseKonverter.DoubleStelleUmrandung(dwert, decplaces );
				return (s +" "+ m_eingabeDimension);
			}
			return base.ConvertTo( context, culture, value, destinationType );
		}		

		/// <summary>
		///  Convertor function to convert value from/to PropertyGridView.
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
				// The typed value is divided by 10, the reverse of display, so 5 typed is stored
				// as 0.5.
				dwert = double.Parse(s) / m_dimFactor;										
				return (object) dwert;
			} 
			return base.ConvertFrom( context, culture, value );
		}
		
		#region Helper-Function

		/// <summary>
		/// Hilft die Dimension zu umgehen
		/// </summary>
		/// <param name="source"></param>
		/// <returns>Zahl ohne Einheit</returns>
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
		#endregion
	}
}
