using System;
using System.Globalization;
using System.ComponentModel;
using Dormebex.Interfaces;
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.Tools;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type of Dimension.
	///  This class is especially used to convert value of property for PropertyGridView when the 
	///  value of type double is given.
	/// </summary>
	public class Converter_Dimension : StringConverter
	{
		#region Lifecycle-Methods
		/// <summary>
		/// constructor
		/// </summary>
		public Converter_Dimension() : base()
		{
			// The inch fraction denominator and the length factor are read once, when the
			// converter is built; later changes to them are not seen.
			m_zollFactor = NemAll_DataResource.GetZollFactor();
			// This goes through the property so the unit text is derived at once from the factor.
			this.DimFactor = NemAll_DataResource.GetDimensionFactor();
			this.m_bAddDimensionText = false;
		}
		#endregion
		#region Property-Methods

		/// <summary>
		/// Property 'Dim Factor' to get/set dim factor of this inherited class.
		/// The value is used during call ConvertTo() to convert the double value to string that
		/// will be displayd on PropertyGridView, and also during call ConvertFrom() to convert the
		/// value from PropertyGridView to its orginal datatype - double.
		/// </summary>
		public double DimFactor
		{
			get{ return m_dimFactor;}
			set
			{
				m_dimFactor = value;
				// The unit text must follow the factor, because OhneEingDim strips it on input and
				// WertMitEinheiten may append it on output.
				m_eingabeDimension = GetTextEingDim();
			}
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
			// Three decimal places are used when there is no context.
			int decplaces = 3;
			if (context != null) 
			{
				PropertyDescriptor pd = context.PropertyDescriptor;
				// With several objects selected the instance is an array; the decimal places come
				// from the matching child property of the first element, found by display name.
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
			}
			
			if ( destinationType == typeof( System.String ) && value is double )
			{				
				double dwert =  (double)value ;
				// At least the places of whole millimetres in the unit shown (3 in metres), so a
				// length given fewer places (those of millimetres) does not show as 0.
				decplaces = Math.Max(decplaces, (int)Math.Round(Math.Log10(m_dimFactor)));
				string s = WertMitEinheiten(dwert, decplaces);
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
				// Feet and inches are parsed by hand; metric input goes through the formula
				// parser, so an expression such as "2*3" can be typed.
				if (this.IstZollFuss () )
				{		
					dwert = GetDoubleValue(s);
				}
				else
				{
					System.Globalization.NumberFormatInfo nfi = System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat;
					s = s.Replace(",", nfi.NumberDecimalSeparator);
					s = s.Replace(".", nfi.NumberDecimalSeparator);
					FormulaParser p = new FormulaParser();
					dwert = p.performCalculation(s);
					// The typed number is in display units and is scaled to the stored unit, for
					// example 2.5 with a factor of 10 becomes 25.
					dwert *= m_dimFactor;
				}						
				// Both paths end in Validate, so range rules of the descriptor apply to every
				// value the user types.
				return DynamicPropertyDescriptor.Validate(dwert, context);
			} 
			else
			{
				return DynamicPropertyDescriptor.Validate(base.ConvertFrom( context, culture, value ), context);
			}			
		}
		
		/// <summary>
		/// Liefert den String, der im Property-Grid vorgegeben wird
		/// </summary>
		/// <param name="dwert">Zahlenwert</param>
		/// <param name="decplaces">Anzahl von Dezimalstellen</param> 
		/// <returns>String mit eingabedimension</returns>
		public string WertMitEinheiten(double dwert, int decplaces)
		{
			string s = String.Empty;			
			if (this.IstZollFuss())
			{
				s = this.FormatZoll(dwert);
			}
			else
			{
				// The stored value is divided by the factor for display, for example 250 with a
				// factor of 10 shows as 25.
				dwert /= m_dimFactor;
				s = NBaseKonverter.DoubleStelleUmrandung(dwert, decplaces);
			}
			// A unit suffix is never appended in feet or inches, because FormatZoll already writes
			// ' and " marks.
			if ( m_bAddDimensionText ==true && !this.IstZollFuss())
			{
				s = s +" "+ m_eingabeDimension;
			}		
			return s;
		}

		#region Helper-Functions

		/// <summary>
		/// Überprüft, ob dimfactor Zoll ist
		/// </summary>
		/// <returns>boolean</returns>
		private bool IstZoll()
		{
			// Inch is recognised by a factor of about 25.4 and foot by one of about 304.8; ranges
			// are used so a factor that is not exact still matches.
			return (( m_dimFactor > 25.3) && (m_dimFactor < 25.5));	
		}

		/// <summary>
		/// Überprüft ob dimfactor Fuss ist
		/// </summary>
		/// <returns>boolean</returns>
		private bool IstFuss()
		{
			return (( m_dimFactor > 304) && (m_dimFactor < 305));
		}

		/// <summary>
		/// Ist Format Zoll/Fuss 
		/// </summary>
		/// <returns>boolean</returns>
		private bool IstZollFuss()
		{
			return IstZoll() || IstFuss();
		}

		/// <summary>
		/// Wandelt sZahlen in Fuss / Zoll in einen double-Wert um 
		/// </summary>
		/// <param name="source">zahlen im format Fuss'Zoll :2 3/8"</param>
		/// <returns></returns>
		private double GetDoubleValue(string source)
		{
			// The result is in the stored unit, using 25.4 per inch. For example, with a foot
			// factor of 304.8, 2' 3 3/8" gives 2*304.8 + 3*25.4 + 0.375*25.4 = 695.325.
			double dwert=0;
			int pos1=-1,pos2=-1;
			double Fuss=0;
			double Zoll=0;
			double Zaehler = 0;
			double Nenner=0;
			source=source.Trim();		
			if ( this.IstFuss() )
			{
				// Feet are read only in foot mode; in inch mode an apostrophe is not stripped, so
				// Double.Parse fails on it.
				pos2 = source.IndexOf("'");
				if (pos2 != -1)
				{
					Fuss = Double.Parse(source.Substring(0,pos2));
					dwert += Fuss * m_dimFactor;
					source=source.Substring(pos2+1, source.Length-(pos2+1));
					source=source.Trim();
				}
			}
			// Whole inches are followed by a space or by the inch mark. A plain "3" without a space
			// or a fraction adds nothing and gives 0.
			pos2 = source.IndexOf(" ");
			if (pos2 != -1)
			{
				Zoll = Double.Parse(source.Substring(0,pos2));
				dwert += Zoll * 25.4;	
				source=source.Substring(pos2+1, source.Length-(pos2+1));
				source=source.Trim();
			}
			pos1 = source.IndexOf("/");
			pos2 = source.IndexOf("\"");
			// A fraction needs both the slash and a closing quote; a denominator of 0 gives
			// infinity.
			if ( pos1 != -1 && pos2 != -1 )
			{
				Zaehler = Double.Parse(source.Substring(0,pos1));
				Nenner = Double.Parse(source.Substring(pos1+1, pos2-pos1-1) );
				dwert += (Zaehler / Nenner) * 25.4;
			}
			else if ( pos1 == -1 && pos2 > 0 )
			{
				Zoll = Double.Parse(source.Substring(0,pos2));
				dwert += Zoll * 25.4;
			}
			return dwert;
		}

		/// <summary>
		/// Wandelt double-Wert in Fuss / Zoll Wert um
		/// </summary>
		/// <param name="Dimension"></param>
		/// <returns></returns>
		private string FormatZoll(double Dimension)
		{
			string s1 = "", s2 ="";			
			double _factor = m_dimFactor;			
			if ( _factor > 304 ) 
			{
				double x = Dimension/_factor;
				// The small offset keeps a value just under a whole foot, caused by rounding, from
				// dropping to the foot below.
				int intTmp = (int)(x + 0.00001); // feet			
				if (intTmp != 0)
				{
					s1 = intTmp.ToString() + "' ";
					Dimension = Dimension - intTmp*_factor;
				}
				// After whole feet are taken off, the rest is shown in inches.
				_factor = 25.4;			
			}
			double xx = Dimension/_factor;
			Dimension = (int) (xx + 0.001);
			double intTmp2 = xx - Dimension;
			int _zollFactor = m_zollFactor;
			// The remainder is rounded down to whole steps of the zoll factor. For example, 0.375
			// with a factor of 16 gives 6/16.
			int y = (int) (intTmp2 * _zollFactor + 0.001); // next inch
			// Halving numerator and denominator while the numerator is even reduces the fraction,
			// so 6/16 becomes 3/8.
			while (y != 0 && y/2*2 == y) 
			{
				y = y/2;
				_zollFactor = _zollFactor/2;
			}
			if ( y!=0 && Dimension != 0 ) 
			{ 
				s2 = Dimension.ToString() + " " + ((double)y).ToString() + "/" + ((double)_zollFactor).ToString() + "\"";
			} 
			else
			{
				if ( y != 0 ) 
				{
					s2 = ((double)y).ToString() + "/" + ((double)_zollFactor).ToString() + "\"";
				} 
				else 
				{
					// With no fraction only whole inches are shown, so 0 shows as 0".
					s2 = ((double)Dimension).ToString() + "\"";
				}
			}
			return (s1 + s2);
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
		/// Liefert den Textstring zur Dimension
		/// </summary>
		/// <returns>string der Texteinheit</returns>
		protected string GetTextEingDim()
		{
			int id=300140;
			// The thresholds pick the unit text from bands of the factor; a factor between 1000.1
			// and above falls into the last band.
			if (m_dimFactor<1.1)
				id=300140;
			else if (m_dimFactor<10.1)
				id=300141;
			else if (m_dimFactor<25.5)
				id=300784;
			else if (m_dimFactor<100.1)
				id=300142;
			else if (m_dimFactor<304.9)
				id=300786;
			else if (m_dimFactor<1000.1)
				id=300143;
			else
				id=300783;

			return NemAll_UtilityGeneral.LL_get_text(id);
		}

		#endregion

		#region Members
		private int m_zollFactor;
		/// <summary>
		/// The dimension of type of double, it is used to convert when value from PropertyGridView calltoprop()
		/// </summary>
		protected double m_dimFactor;
		/// <summary>
		/// The input particular representation for dimension of double.
		/// </summary>
		protected string m_eingabeDimension;
		/// <summary>
		/// Liefert den String, ob<BR>
		/// true - Maßeinheiten angehängt werden sollen<BR>
		/// false - nur der Zahlenwert wird angezeigt
		/// </summary>
		protected bool m_bAddDimensionText;
		#endregion
	}
}
