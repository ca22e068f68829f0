using System;
using System.Globalization;
using System.ComponentModel;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type of integer.<BR>
	///  The max min of an integer can also be settled in ceratin range and also the step between each integer. 
	/// </summary>
	public class Converter_MinMaxInteger : Int32Converter
	{
		/// <summary>
		/// Standard data of intger type, it's a collection of value with in certain range that settled by 
		/// attribute inherit from 'PropAttr_IntegerAttribute' given in the specified property.
		/// </summary>
		private int[] m_StandardData;

		#region Lifecycle-Methods
		/// <summary>
		/// constructor of Converter_MinMaxInteger.
		/// </summary>
		public Converter_MinMaxInteger() : base()
		{
			m_StandardData = null;
		}
		#endregion

		/// <summary>
		/// To initialize the standard data for property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <remarks>Calln Sequence: GetStandard -> Init(auto) -> SD() -> addStandard -> Attr(min,max,step).</remarks>
		public void StandardData_Init(ITypeDescriptorContext context)
		{
			// The list is built once and then cached, so later changes to min, max or step on the
			// descriptor are not picked up.
			if (m_StandardData != null)
				return;
			// dimensions
			int min = 0, max = 0, step = 0;
			DynamicPropertyDescriptor dpd = getDescriptor(context);
			if (dpd != null)
			{
				min = dpd.MinIntValue;
				max = dpd.MaxIntValue;
				step = dpd.StepIntValue;
			}
			int i1 = 0;
			// A step of zero or less would loop forever, so the loop stops after the first value.
			// For example, min 0, max 10, step 4 gives 0, 4, 8 and then 10.
			for (int i = min; i <= max ; i = i + step)
			{
				i1 = i;
				addStandardValue(i1, context);
				if (step <= 0)
					break;
			}
			// add max value
			if (i1 != max)
			{
				addStandardValue(max, context);
			}				
		}
		
		/// <summary>
		/// Checks whether the product the new value is added or cancell it.
		/// </summary>
		/// <param name="value">new value for collection</param>
		/// <param name="context">description of property</param>
		/// <remarks>Old value will not add in smart Array -> In dialog very difficult to write exact guaranty value</remarks>
		private void addStandardValue(int value, ITypeDescriptorContext context)
		{
			try
			{
				// A value that Validate rejects by throwing is skipped, so the list holds only
				// valid values.
				DynamicPropertyDescriptor.Validate(value, context);
				int i = (m_StandardData == null) ? 0 : m_StandardData.Length;
				// The array grows by one for each value, a full copy each time; this is quadratic,
				// which matters only for long ranges.
				int[] newStandardData = new int[i + 1];
				for (int j = 0; j < i; j++)
				{
					newStandardData[j] = m_StandardData[j];
				}
				newStandardData[i] = value;
				m_StandardData = newStandardData;
			}
			catch (Exception)
			{
				// don't add this standard value into standard data collection.
			}
		}

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <param name="destinationType">type of destination</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{
			StandardData_Init(context);
			return base.ConvertTo(context, culture, value, destinationType);
		}

		/// <summary>
		/// Convertor function to convert value from/to PropertyGridView.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <param name="culture">current cultureinfo</param>
		/// <param name="value">value of property</param>
		/// <returns>converted value of object.</returns>
		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value) 
		{
			StandardData_Init(context);
			// Parsed input is checked against the descriptor's rules, so a value outside them
			// fails here.
			return DynamicPropertyDescriptor.Validate(base.ConvertFrom(context, culture, value), context);
		}
		
		/// <summary>
		/// Interface function for standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>always true.</returns>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}
		
		/// <summary>
		/// interface function for standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>always true</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			return true;
		}
		
		/// <summary>
		/// interface function for standard value of property.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>collection of standard value of this specified property.</returns>
		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
		{
			StandardData_Init(context);
			// If no value passed validation, the array is still null.
			return new StandardValuesCollection(m_StandardData);
		}
		
		/// <summary>
		/// To get the pointed property(discribed by ITypeDescriptorContext) in context.
		/// </summary>
		/// <param name="context">description of this property</param>
		/// <returns>DynamicPropertyDescriptor</returns>
		protected DynamicPropertyDescriptor getDescriptor(ITypeDescriptorContext context)
		{
			if (context == null || context.PropertyDescriptor == null || context.Instance == null)
			{
				return null;
			}
			PropertyDescriptor pd = context.PropertyDescriptor;
			if (context.Instance is Array)
			{
				// With several objects selected the descriptor is looked up by display name on the
				// first element; if none matches, null is returned.
				PropertyDescriptorCollection pdc = pd.GetChildProperties(((Array)context.Instance).GetValue(0));
				for (int i = 0; i < pdc.Count; i++)
				{
					if (pdc[i].DisplayName == pd.DisplayName)
					{
						return (DynamicPropertyDescriptor)pdc[i];						
					}
				}
			}
			else
			{
				return (DynamicPropertyDescriptor)pd;
			}			
			return null;			
		}
	}
}
