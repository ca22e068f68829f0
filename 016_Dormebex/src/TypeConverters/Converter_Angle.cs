using System;
using System.ComponentModel;
using System.Resources;
using Dormebex.Interfaces;
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type Angle.<BR>
	///  It is used to convert values for property of Angle type in property grid control.
	/// </summary>
	public class Converter_Angle : StringConverter
	{
		#region Lifecycle-Methods
		/// <summary>
		/// Constructor to create Converter_Angle object.
		/// </summary>
		public Converter_Angle() : base()
		{
			// The unit code picks the display unit: 1 degree, 2 radian, 3 gon; any other code acts
			// as degree.
			m_AngleUnit = (int)NemAll_DataResource.GetAngleUnit();
			m_eingabeDimension = GetTextUnitDim();
		}
	
		/// <summary>
		/// Constructor of Converter_Angle class with specified angle unit value.
		/// </summary>
		public Converter_Angle(int actunit) : base()
		{
			m_AngleUnit = actunit;
			m_eingabeDimension = GetTextUnitDim();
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
			// get value of decimalplaces attribute
			PropertyDescriptor pd = context.PropertyDescriptor;
			// Decimal places default to 0; with several objects selected they come from the first
			// element's matching child property.
			int decplaces = 0;
			if (context.Instance is Array)
			{
				PropertyDescriptorCollection pdc = pd.GetChildProperties(((Array)context.Instance).GetValue(0));
				for (int i = 0; i < pdc.Count; i++)
				{
					if (pdc[i].DisplayName == pd.DisplayName)
					{
						decplaces = ((DynamicPropertyDescriptor)pdc[i]).DecimalPlaces;
						break;
					}
				}
			}
			else
			{
				decplaces =((DynamicPropertyDescriptor)pd).DecimalPlaces;
			}					
			// convert value type and return it.
			if ( destinationType == typeof( System.String ) && value is double )
			{
				double dval = 0;
				string s = "";
				// The stored angle is always in degrees and is converted only for display, for
				// example 90 shows as 100 in gon.
				dval = CovertFromActualValue((double)value);
				s=NBaseKonverter.DoubleStelleUmrandung(dval, decplaces);				
				// No unit text is appended, though OhneEingDim still strips one if the user types
				// it.
				return s;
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
				double dwert = 0;
				string s = OhneEingDim((string)value);
				System.Globalization.NumberFormatInfo nfi = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat;
				s = s.Replace(",", nfi.NumberDecimalSeparator);
				s = s.Replace(".", nfi.NumberDecimalSeparator);
				dwert = double.Parse(s);
				// Input in the display unit goes back to degrees, so 100 gon is stored as 90.
				dwert = CovertToActualValue(dwert);
				return (object)dwert;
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
				// The cut stops at the unit and any separating space before it is dropped.
				return source.Substring( 0, pos).TrimEnd();
			}				
		}
		/// <summary>
		/// Convert degree value (angle in degree) to the current angle unit value.
		/// </summary>
		/// <param name="wert">angl degree</param>
		/// <returns>angle in current unit</returns>
		protected double CovertFromActualValue(double wert)
		{
			double retVal=0;
			switch(m_AngleUnit)
			{
				case 1:
					retVal = wert;
					break;
				case 2:
					retVal = (wert*System.Math.PI)/180;
					break;
				case 3:
					retVal = (wert*400/360);	
					break;
				default:
					retVal = wert;
					break;
			}
			return retVal;
		}
	
		/// <summary>
		/// Convert angle value in current unit (as stored in data class internal) to degree value.
		/// </summary>
		/// <param name="wert">angle in current unit</param>
		/// <returns>angle in degree</returns>
		protected double CovertToActualValue(double wert)
		{
			double retVal=0;
			switch(m_AngleUnit)
			{
				case 1:
					retVal = wert;
					break;
				case 2:
					retVal = wert*180 /System.Math.PI;
					break;
				case 3:
					retVal = (wert*360)/400;
					break;
				default:
					retVal = wert;
					break;
			}
			return retVal;
		}

		/// <summary>
		/// To get the text of angle unit that is settled in variable 'm_AngleUnit' by now.
		/// </summary>
		/// <returns>name of angle unit.</returns>
		protected string GetTextUnitDim()
		{
			string s;
			switch (m_AngleUnit)
			{
				case 1:
					s = "deg";
					break;
				case 2:
					s = "rad";
					break;
				case 3:
					s = "gon";
					break;
				default:
					s = "deg";
					break;
			}
			return s;
		}
		#region Members
		private int m_AngleUnit;
		/// <summary>
		/// The input particular representation for dimension of double.
		/// </summary>
		private string m_eingabeDimension;
		#endregion
	}
}
