/*
 * Lets a property grid expand NP_SpiralExtendedData into its child properties while showing no
 * summary text on the collapsed row.
 */
using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.CircAreaReinf
{
    class Expandable_SpiralExtendedDataConverter : ExpandableObjectConverter
    {
        public override object ConvertTo
            (ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            // Other values and destination types fall through to ExpandableObjectConverter.
            if (destinationType == typeof(string) && value is NP_SpiralExtendedData)
            {

                NP_SpiralExtendedData p = (NP_SpiralExtendedData)value;
                return "";
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
