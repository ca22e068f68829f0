using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.SyvoLix.PG_Data
{
	/// <summary>
	/// An angle of the host's native bending data (NmGeAngle, whose first field is the angle in
	/// radians), held by value in the dialog data and copied back on OK.
	/// </summary>
	[TypeConverter(typeof(NmGeAngleStructWrapperConverter))]
	public class NmGeAngleStructWrapper
	{
		private double m_Angle;

		public NmGeAngleStructWrapper()
		{
		}

		public NmGeAngleStructWrapper(double winkelGrad)
		{
			Grad = winkelGrad;
		}

		/// <summary>
		/// Reads the angle from a native NmGeAngle.
		/// </summary>
		public unsafe NmGeAngleStructWrapper(void* nmGeAngle)
		{
			m_Angle = *(double*)nmGeAngle;
		}

		/// <summary>
		/// Writes the angle into a native NmGeAngle.
		/// </summary>
		public unsafe void CopyData(void* nmGeAngle)
		{
			*(double*)nmGeAngle = m_Angle;
		}

		/// <summary>
		/// Angle in radians.
		/// </summary>
		public double Angle
		{
			get { return m_Angle; }
			set { m_Angle = value; }
		}

		/// <summary>
		/// Angle in degrees.
		/// </summary>
		public double Grad
		{
			get { return m_Angle * 180.0 / Math.PI; }
			set { m_Angle = value * Math.PI / 180.0; }
		}

		public override string ToString()
		{
			return Grad.ToString("0.###", CultureInfo.CurrentCulture) + "°";
		}
	}

	/// <summary>
	/// Shows and reads the angle in degrees.
	/// </summary>
	public class NmGeAngleStructWrapperConverter : TypeConverter
	{
		public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
		{
			return sourceType == typeof(string) || base.CanConvertFrom(context, sourceType);
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is NmGeAngleStructWrapper)
				return value.ToString();
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
		{
			if (value is string)
			{
				string s = ((string)value).Replace("°", "").Trim().Replace(",", ".");
				return new NmGeAngleStructWrapper(double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture));
			}
			return base.ConvertFrom(context, culture, value);
		}
	}
}
