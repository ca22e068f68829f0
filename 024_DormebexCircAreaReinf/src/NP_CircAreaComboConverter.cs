using System;
using System.ComponentModel;

namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Combobox converter for common string combo.
	/// </summary>
	public class NP_CommonStringCombo: StringConverter
	{
		/// <summary>
		/// Member variable declaration.
		/// </summary>
		private string[]    m_str;
		private int[]		m_int;
		private TypeConverter.StandardValuesCollection	m_ComboValues;
		private int			m_NextEntry;
		private int         m_ComboLength;

		/// <summary>
		/// Sets the size of the combobox array with its passed length-value.
		/// </summary>
		/// <param name='ComboLength'>Length of the combobox, which will be saved in 'm_ComboLength'.</param>
		public NP_CommonStringCombo(int ComboLength)
		{
			// Combo values are the indices 0 to ComboLength-1; the display string for index i is
			// the i-th text added.
			m_ComboLength= ComboLength;
			m_str        = new string[ComboLength];
			m_int		 = new int[ComboLength];
		    
			for (int i = 0; i < ComboLength; ++i)
				m_int[i] = i;
		    
			m_ComboValues = new TypeConverter.StandardValuesCollection(m_int);
		}


		/// <summary>
		/// Adds the value for the combobox converter.
		/// </summary>
		/// <param name="entry">String value to add to the combobox array m_str.</param>
		protected void AddComboValue(string entry)
		{
			// Entries beyond ComboLength are silently dropped; unfilled slots stay null.
			if (m_NextEntry < m_ComboLength)
			{
				m_str[m_NextEntry] = entry;
				++m_NextEntry;
			}
		}
	    
		/// <summary>
		/// Determines whether the type converter supports a standard set of values
		/// for the property browser.
		/// </summary>
		public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
		{
			return true;
		}
	    
		/// <summary>
		/// Returns the standard set of valid values for m_ComboValues.
		/// </summary>
		public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
		{
			return m_ComboValues;
		}

		
		/// <summary>
		/// Determines whether the collection of standard values returned from GetStandardValues()
		/// is an exclusive list.
		/// </summary>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			return true;
		}
        

		/// <summary>
		/// Converts the given value object to the specified type, 
		/// using the specified context and culture information.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			// Without a context, or for ints outside the range, the base conversion is used and
			// the raw number is shown.
			if ((destinationType == typeof(string)) && (value is int) && (context != null))
			{
				for (int i = 0; i < m_ComboLength; i++)
				{
					if (((int)value).CompareTo(m_int[i]) == 0)
						return m_str[i];
					
				}
			}
            
			return base.ConvertTo(context, culture, value, destinationType);;
		}
	    

		/// <summary>
		/// Converts the given object to the context's combo value
		/// </summary>
		public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
		{
			if ((value is String) && (context != null))
			{
				for (int i = 0; i < m_ComboLength; i++)
				{
					// String matching is exact and culture-sensitive through CompareTo; an unknown
					// text falls through to the base converter.
					if (((string)value).CompareTo(m_str[i]) == 0)
						return m_int[i];
				}
			}

			return base.ConvertFrom(context, culture, value);
		}
	}


	/// <summary>
	/// Class description NP_RegionReferenceCombo.
	/// </summary>
	public class NP_RegionReferenceCombo : NP_CommonStringCombo
	{
		/// <summary>
		/// Four slots but only three texts: index 3 has a null display string and still appears as
		/// a standard value.
		/// </summary>
		public NP_RegionReferenceCombo()
			:
			base(4)
		{
			base.AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_REGION_REFERENCE_TOP"));
			base.AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_REGION_REFERENCE_CENTER"));
			base.AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_REGION_REFERENCE_BOTTOM"));
		}
	}


	/// <summary>
	/// Index 0 means fixed distance and index 1 means fixed number.
	/// </summary>
	public class NP_NumberOrDistance : NP_CommonStringCombo
	{
		public NP_NumberOrDistance()
			:
			base(2)
		{
			base.AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_PLACEMENT_DISTANCE_FIXED"));
			base.AddComboValue(NP_CircAreaPropUC.StringTableUC.GetString("IDSR_PLACEMENT_NUMBER_FIXED"));
		}
	}
}
