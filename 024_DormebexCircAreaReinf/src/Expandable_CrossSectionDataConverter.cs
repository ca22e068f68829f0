using System;
using System.ComponentModel;
using System.Globalization;



namespace Dormebex.CircAreaReinf
{
	/// <summary>
	/// Description of class Expandable_CrossSectionDataConverter.
	/// </summary>
	internal class Expandable_CrossSectionDataConverter : ExpandableObjectConverter
	{	
		/// <summary>
		/// Converts the given value object to the specified type, 
		/// using the specified context and culture information.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
		{
			//
			// returns a simple empty string instead of 
			// NP_CircAreaCrossSectionData object
			//
			if ((destinationType == typeof(System.String)) && value is NP_CircAreaCrossSectionData)
			{
				// The expandable cross section row shows an empty string instead of the type name;
				// its child properties still expand.
				NP_CircAreaCrossSectionData obj = (NP_CircAreaCrossSectionData)value;
				return String.Empty;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}

	}
}
