using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.SyvoLix;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.PG_Data;

namespace Dormebex.NP_FFBew2000.Converters
{
	/// <summary>
	/// Leg length (PG_IngBauAnchoringLength_Data) as its length in the dimension unit. The palette sets
	/// ActivityType for all its legs: while it searches for bars (ActivityType.Search) a leg may stay
	/// open, an empty entry is then length 0.
	/// </summary>
	public class Converter_Schenkellaenge : Converter_AnchoringLength
	{
		private static ActivityType m_ActivityType = ActivityType.Read;

		public static ActivityType ActivityType
		{
			get { return m_ActivityType; }
			set { m_ActivityType = value; }
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (m_ActivityType == ActivityType.Search && value is string && ((string)value).Trim().Length == 0)
				value = "0";
			return base.ConvertFrom(context, culture, value);
		}
	}
}
