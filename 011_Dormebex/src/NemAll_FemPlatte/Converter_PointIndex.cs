using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>
    /// The TypeConvert for the property "PointIndex".
    /// He shows the current "PointIndex" and the number of points.
    /// </summary>
	public class Converter_PointIndex : ExpandableObjectConverter 
    {
        /// <summary>
        /// Shows a GeometryPoint as "current index/point count", for example 2 of 5 points shown as
        /// "2/5".
        /// </summary>
        public Converter_PointIndex()
        {
        }

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			// Without a context the base conversion is used, not the index text.
			if(destinationType == typeof(string) && value is GeometryPoint && context != null)
			{
				GeometryPoint geoPnt = (GeometryPoint)value;
				
				int index = geoPnt.PointIndex;

				return index.ToString() + "/" + geoPnt.GeomPoints.Count.ToString();
			}

			return base.ConvertTo (context, culture, value, destinationType);
		}
    }
}
