using System;
using System.ComponentModel;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.TypeConverters
{
	/// <summary>
	///  Converter for type of integer.<BR>
	///  The max min of an integer can also be settled in ceratin range and also the step between each
	///  integer, except the minimal and maximal value. Means the input value by user will NOT need to
	///  to be in the range that is settled.
	/// </summary>
	public class Converter_FreeMinMaxInteger : Converter_MinMaxInteger 
	{
	
		/// <summary>
		/// interface function.
		/// </summary>
		/// <param name="context">description of property</param>
		/// <returns>always false.</returns>
		public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
		{
			// Typed values outside the list are allowed, but ConvertFrom still checks them with
			// Validate.
			return false;
		}
	}
}
