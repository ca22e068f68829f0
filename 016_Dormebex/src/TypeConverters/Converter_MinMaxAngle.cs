using System;
using System.ComponentModel;
using System.Collections;
using System.Globalization;
using System.Windows.Forms;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.Interfaces;
using Dormebex.NBase.NKonverter;

namespace Dormebex.TypeConverters
{

	/// <remarks>
	///	Converter zur Anzeige von Floats in der PPGrid.
	/// Der Converter stellt Winkel anstatt von Distanzen dar. Dabei werden die Property-Werte in den aktuell
	/// über Dormerio-Optionen eingestellten Winkel-Anzeigemodus umgerechnet.
	/// 
	/// Das Attribut Actual List des PPG besitzt immer die Auflösung in rad.
	/// </remarks>
    public class Converter_MinMaxAngle : Converter_Angle_Radian
    {
        private Hashtable m_DoubleString;
		private double[] m_StandardData;

        public Converter_MinMaxAngle()
        {
            m_DoubleString = new Hashtable();
			m_StandardData = null;
		}

		private void StandardData_Init(ITypeDescriptorContext context)
		{	
			// Built once, from the first context seen. Later limit changes are not picked up by
			// this instance.
			if(m_StandardData != null)//Array schon initialisiert
				return;

			double minValue = 0.0, maxValue = 0.0, step = 0.0, d = 0.0, last = 0.0;
			getBoundaries(context, ref minValue, ref maxValue, ref step);

			d = minValue;
			// A step of 0 or less adds no steps, and only the max value is offered.
			while(step > 0.0 && d <= maxValue)
			{
				last = d;
				addStandardValue(d, context);
				d += step;
			}

			// Max is appended when the steps miss it. For example, min 0, max 1, step 0.3 gives 0,
			// 0.3, 0.6, 0.9, 1. Floating-point drift can leave max just under the last step.
			if(maxValue != last)
				addStandardValue(maxValue, context);
		}

		private void addStandardValue(double value, ITypeDescriptorContext context)
		{	
			try
			{
				//Klappte die Validierung, fülle den StandardValuesContainer
				DynamicPropertyDescriptor.Validate(value, context);
		
				//hole die Größe der Sammelklasse
				int arrayLength = m_StandardData == null ? 0 : m_StandardData.Length;
				//erzeuge ein temporäres Array
				double[] backup = new double[arrayLength + 1];
				//übertrage die Daten aus dem Sammelcontainer in das temporäre Array
				for(int i=0; i < arrayLength; i++)
					backup[i] = m_StandardData[i];
				//fülle den letzten Wert im temporären Array auf
				backup[arrayLength] = value;
				//schreibe das neu ausgefüllte Array in den Daten-Container zurück
				m_StandardData = backup;

				// The text comes from the base formatting, because m_DoubleString does not contain
				// this value yet.
				m_DoubleString.Add(value, ConvertToString(context, value));
			}
			catch(Exception)//Exception wurde geworfen, der Eintrag wird nicht in den Sammelcontainer aufgenommen
			{

			}
		}

		private void getBoundaries(ITypeDescriptorContext context, ref double minValue, ref double maxValue, ref double step)
		{	
			DynamicPropertyDescriptor dpd = getDescriptor(context);
			getBoundaries(dpd, ref minValue, ref maxValue, ref step);
		}


		private void getBoundaries(DynamicPropertyDescriptor dpd, ref double minValue, ref double maxValue, ref double step)
		{
			if(dpd == null)
			{	
				minValue = 0.0;
				maxValue = 0.0;
				step = 0.0;
				return;
			}

			minValue = dpd.MinAngleValue;
			maxValue = dpd.MaxAngleValue;
			step  = dpd.StepAngleValue;
		}

	
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			StandardData_Init(context);

			// Listed texts map back to their exact double. Anything else is parsed and validated
			// by the base class.
			if(value is string && m_DoubleString.ContainsValue((string)value))
			{
				IDictionaryEnumerator enumerator = m_DoubleString.GetEnumerator();
				while(enumerator.MoveNext())
					if((string)enumerator.Value == (string)value)
						return (double)enumerator.Key;
			}//die eigene Umformulierung prüft auf min-max Wert, während die allgemeine nicht prüft! 
			return base.ConvertFrom(context, culture, value);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType)
		{
			StandardData_Init(context);

			if(destType == typeof(string) && m_DoubleString.ContainsKey(value))
				return m_DoubleString[value];


			return base.ConvertTo(context, culture, value, destType);
		}


		public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
		{	
			return true;
		}

		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
		{	
			// False allows typing values between the steps.
			return false;
		}

		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			StandardData_Init(context);
		    TypeConverter.StandardValuesCollection manuellerTyp = new TypeConverter.StandardValuesCollection(m_StandardData);
			return manuellerTyp;
		}
    }
}
