/*
 * Converts an angle property between its stored double and the text shown in a property grid,
 * using an angle unit code that is taken from the host or passed in. ConvertTo scales the stored
 * value into the display unit and formats it with the descriptor's decimal places. ConvertFrom
 * removes the unit text, normalizes the decimal separator, evaluates the input with FormulaParser,
 * scales it back and validates it against the descriptor. getDescriptor finds the
 * DynamicPropertyDescriptor behind the grid row, including when several objects are selected, and
 * subclasses reuse it together with the two scaling methods.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using System.Threading;
using Dormebex.NBase.NKonverter;
using Dormebex.Tools;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters
{
	public class Converter_Angle_Radian : StringConverter
    {
        /// <summary>
        /// Unit code 1, 2 or 3 selects the scale factor and the unit text; any other code is
        /// treated like 1 for the text and like 2 for the scaling.
        /// </summary>
        private int m_AngleUnit;
        private string m_eingabeDimension;


        public Converter_Angle_Radian()
        {
            // m_AngleUnit must be set before GetTextUnitDim runs, because the unit text is chosen
            // from it.
            m_AngleUnit = (int)NemAll_DataResource.GetAngleUnit();
            m_eingabeDimension = GetTextUnitDim();
        }

        public Converter_Angle_Radian(int actunit)
        {
            m_AngleUnit = actunit;
            m_eingabeDimension = GetTextUnitDim();
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {

			int anzahl = 0;

			// Without a descriptor, anzahl stays 0.
			DynamicPropertyDescriptor dscr = getDescriptor(context);
			if(dscr!=null)
				anzahl = dscr.DecimalPlaces;
				
            // For unit code 2 the count is raised to at least 5 and then negated, so DecimalPlaces
            // 2 gives -5 and 7 gives -7 before it reaches DoubleStelleUmrandung.
            if ( m_AngleUnit == 2 )
            {
                if (anzahl<5) anzahl = 5;
                anzahl *= -1;
            }
            
            if (destinationType == typeof(string) && value is double)
            {
                double dblWinkel=0.0;
                string sWinkel="";
                // Example with unit code 1: a stored value of π/2 gives π/2 / π * 180 = 90.
                dblWinkel = ConvertFromActualValue((double)value);
                
                sWinkel = NBaseKonverter.DoubleStelleUmrandung(dblWinkel, anzahl);

                return sWinkel;
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }


        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string)
            {
                double dInput = 0.0;
                string sInput = "";
                sInput = OhneEingDim((string)value);

                // Both ',' and '.' are replaced by the separator of the thread's current culture,
                // not the culture argument, so "1,5" and "1.5" are read alike.
                NumberFormatInfo nfi = Thread.CurrentThread.CurrentCulture.NumberFormat;
                sInput = sInput.Replace(",", nfi.NumberDecimalSeparator);
                sInput = sInput.Replace(".", nfi.NumberDecimalSeparator);
                FormulaParser parser = new FormulaParser();

                dInput = parser.performCalculation(sInput);

                // This is the inverse of ConvertFromActualValue: with unit code 3, an input of 100
                // becomes 100 / 200 * π = π/2.
                dInput = ConvertToActualValue(dInput);

                return DynamicPropertyDescriptor.Validate(dInput, context);
            }

            // Non-string input also goes through Validate.
            return DynamicPropertyDescriptor.Validate(base.ConvertFrom(context, culture, value), context);
        }


        private string OhneEingDim(string source)
        {
            // The unit suffix is cut off together with the character before it. This assumes a
            // space separates the number from the unit, as in "90 deg", which gives "90". With a
            // unit at index 0, index-1 is -1 and Substring throws.
            // Without a unit text (no host to name it) there is nothing to cut off.
            int index = m_eingabeDimension.Length == 0 ? -1 : source.IndexOf(m_eingabeDimension);

            if (index == -1)
            {
                return source;
            }

            // Den index minus ein Zeichen für das Leerzeichen abziehen, sonst kann der FormulaParser die Zahl nicht umrechnen, 
            // da eine Dezimalzahl und ein Buchstabe übergeben wird!
            return source.Substring(0, index-1);
        }

        protected double ConvertFromActualValue(double wert)
        {
            double eingabe = 0.0;

            switch (m_AngleUnit)
            {

                case 1:
                    eingabe = wert / System.Math.PI * (180);
                    break;               
                case 2:
                    eingabe = wert;
                    break;
                case 3:
                    eingabe = wert / System.Math.PI * (200);
                    break;
                default:
                    eingabe = wert;                                    
                    break;
            }
            return eingabe;
        }

        protected double ConvertToActualValue(double wert)
        {
            double eingabe = 0.0;

            switch (m_AngleUnit)
            {
                case 1:
                    eingabe = wert / (180) * System.Math.PI;
                    break;
                case 2:
                    eingabe = wert;
                    break;
                case 3:
                    eingabe = wert / (200) * System.Math.PI;
                    break;
                default:
                    eingabe = wert;
                    break;
            }
            return eingabe;
        }

        protected string GetTextUnitDim()
        {
            string sDimName;
            switch (m_AngleUnit)
            {
                case 1:
                    sDimName = "rad";
                    break;
                case 2:
                    sDimName = "deg";
                    break;
                case 3:
                    sDimName = "gon";
                    break;
                default:
                    sDimName = "rad";
                    break;
            }

            return sDimName;
        }

		protected DynamicPropertyDescriptor getDescriptor(ITypeDescriptorContext context)
		{
			// Returns null when the context, its descriptor or its instance is missing, which
			// leaves ConvertTo formatting with anzahl 0.
			if(context==null || context.PropertyDescriptor==null || context.Instance==null)
				return null;

			
			PropertyDescriptor pdsr=context.PropertyDescriptor;

			// With several objects selected the instance is an array, so the descriptor is looked
			// up among the child properties of the first element by matching display name, and
			// null is returned when none matches. The descriptor of a non-array instance is cast
			// directly, which throws InvalidCastException if it is another PropertyDescriptor
			// type.
			if(context.Instance is System.Array) 
			{
				 PropertyDescriptorCollection pdc = pdsr.GetChildProperties((context.Instance as System.Array).GetValue(0));
				
				 for (int i=0;i<pdc.Count;i++)
				 {
					if(pdc[i].DisplayName == pdsr.DisplayName)
						return ((DynamicPropertyDescriptor)pdc[i]);
				 }
			}
			else
			   return((DynamicPropertyDescriptor)pdsr);				 			
			return null;
		}
    }
}
