/*
 * Converter built on Converter_Dimension that formats double values as strings. It picks a length
 * argument from the inherited DimFactor and passes the value and that length to WertMitEinheiten.
 * Any other value type or destination type goes to the base converter unchanged.
 */
using Dormebex.NBase;
using Dormebex.PropertyGrid.Descriptor;
using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.TypeConverters
    {
    public class Converter_DormerioLength : Converter_Dimension
        {
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
            {
            // The length starts at 2, and each ±0.1 window around a power of ten raises it. For
            // example, DimFactor 1 keeps 2, 100 gives 4 and 1000000 gives 8. The windows tolerate
            // floating-point error in the factor, and a factor outside all of them, such as 10000,
            // falls back to 2.
            int strgetlength = 2;

            if (DimFactor > 9.9 && DimFactor < 10.1)
                strgetlength = 3;
            if (DimFactor > 99.9 && DimFactor < 100.1)
                strgetlength = 4;
            if (DimFactor > 999.9 && DimFactor < 1000.1)
                strgetlength = 5;
            if (DimFactor > 999999.9 && DimFactor < 1000000.1)
                strgetlength = 8;

            if (destinationType == typeof(string))                      // if the destination is a string
                {
                // Only a boxed double takes this path. A boxed float or int goes to the base
                // converter even when the destination is a string.
                if (value is Double)
                    {
                    double dimension = Convert.ToDouble(value);
                    string strgetvalue = WertMitEinheiten(dimension, strgetlength);

                    return strgetvalue;
                    }
                }

            return base.ConvertTo(context, culture, value, destinationType);
            }
        }
    }
