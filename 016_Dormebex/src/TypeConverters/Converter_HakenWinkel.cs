using System;
using System.Globalization;
using System.ComponentModel;
using System.Reflection;
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.Resource;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type angle Hook (up).
	/// </summary>
	public class Converter_HakenWinkel : Converter_Angle 
	{
		// Standard Angle
		private double[] m_StandardData;
		/// <summary> Resource to get text that is used for internationalization</summary>
		private static NemStringTable m_strTable = new NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "StringTable");
		#region Lifecycle-Methods
		/// <summary>
		/// Constructor of Converter_HakenWinkel class.
		/// </summary>
		public Converter_HakenWinkel() : base(1)
		{
			//  Angle in grad								
			m_StandardData = new double[11];
			// This fills slots 0 to 8 with 0, 45, -45, 90, -90, 135, -135, 180 and -180 degrees.
			int j = 0;
			for (uint i=0; i<5; ++i)
			{
				m_StandardData[j] = Convert.ToDouble(45 * i);
				++j;
				if (i != 0)
				{	
					m_StandardData[j] = Convert.ToDouble((-45) * i);
					++j;
				}
			}
			// default-values
			m_StandardData[9]  =  1000000;
			// The two large numbers are markers, not angles; ConvertTo and ConvertFrom map them to
			// and from the parallel and bisector texts.
			m_StandardData[10] =  2000000;							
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
			try
			{
				if ( destinationType == typeof( System.String ) && value is double )
				{
					// no hac -> value == 0
					if (System.Math.Abs((double)value) <0.0001)
					{
						// Values near zero show as the no-hook text, and negative markers show the
						// same as positive ones.
						return m_strTable.GetString("Converter_HakenWinkel.KeinHak");
					}	
					// parallel
					if (System.Math.Abs((double)value) == 1000000)
					{			
						return m_strTable.GetString("Converter_HakenWinkel.Parallel");
					}
					// winkelhalbierende
					if (System.Math.Abs((double)value) == 2000000)
					{			
						return m_strTable.GetString("Converter_HakenWinkel.WinkelHalbierende");
					}
					double dval =  (double)value;
					string s = "";
					// Three decimal places are always used here, and the base angle unit is fixed
					// to degrees.
					s= NBaseKonverter.DoubleStelleUmrandung(dval, 3);
					return s;
				}
				return base.ConvertTo( context, culture, value, destinationType );
			}
			catch
			{
				// Any failure while converting makes the display text null instead of throwing.
				return null;
			}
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
			// Hat nur Freie Texteingabe, deshalb im OnValueChanged event abfangen
			if (0 == string.Compare((string)value, m_strTable.GetString("Converter_HakenWinkel.KeinHak"))) 
			{			
				// kein Hak
				value = "0";
			}
			else if (0 == string.Compare((string)value, m_strTable.GetString("Converter_HakenWinkel.Parallel"))) 
			{			
				// hak parallel dazu
				value = "1000000";												
			}
			else if (0 == string.Compare((string)value, m_strTable.GetString("Converter_HakenWinkel.WinkelHalbierende"))) 
			{			
				// Winkelhalbierend hak dazu
				value = "2000000";
			}					
			// The base parses the text; a marker value of 1000000 or 2000000 passes through as a
			// number.
			return base.ConvertFrom( context, culture, value );
		}

		/// <summary>
		/// Interface function to get standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>always true.</returns>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}
		
		/// <summary>
		/// Interface function to get standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>false</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			return false;
		}

		/// <summary>
		/// Interface function to get standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>collection of standard value.</returns>
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
		{
			return new StandardValuesCollection(m_StandardData);
		}
	
	}
}
