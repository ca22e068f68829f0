/*
 * Double converter that formats a value with a per-property decimal count read from
 * DynamicPropertyDescriptor. On input, it normalises the string with DoubleStringToString, parses
 * it with the standard double conversion and passes the result through
 * DynamicPropertyDescriptor.Validate. Both directions read the context, so each call must come
 * with a context whose descriptor is a DynamicPropertyDescriptor.
 */
using Dormebex.NBase.NKonverter;
using Dormebex.PropertyGrid.Descriptor;
using System;

namespace Dormebex.TypeConverters
    {
    public class Converter_Round_Double : System.ComponentModel.DoubleConverter
        {
        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, System.Type destinationType)
            {
            // The descriptor is used without a null check, so this converter needs a non-null
            // context.
            System.ComponentModel.PropertyDescriptor myPropertyDescriptor = context.PropertyDescriptor;

            int dimensiondec = 0;

            // When Instance is an array, the decimal count comes from the child properties of the
            // array's first element, matched to this descriptor by display name. If no child
            // matches, dimensiondec stays 0 and the value is rounded to a whole number.
            if (context.Instance is System.Array)
                {
                System.ComponentModel.PropertyDescriptorCollection myPropDescrCollection = myPropertyDescriptor.GetChildProperties((context.Instance as System.Array).GetValue(0));

                for (int y = 0; y < myPropDescrCollection.Count; y++)
                    {
                    if (myPropDescrCollection[y].DisplayName == myPropertyDescriptor.DisplayName)
                        {
                        dimensiondec = ((DynamicPropertyDescriptor)myPropDescrCollection[y]).DecimalPlaces;
                        break;
                        }
                    }
                }
            else
                {
                // This cast throws for any descriptor that is not a DynamicPropertyDescriptor.
                dimensiondec = ((DynamicPropertyDescriptor)myPropertyDescriptor).DecimalPlaces;
                }


            if (destinationType == typeof(string))                      // if the destination is a string
                {
                if (value is Double)
                    {
                    double dimension = Convert.ToDouble(value);
                    string strgetvalue = "";

                    // With 0 decimals the value is rounded and printed as an int. Math.Round
                    // rounds midpoints to even by default, so 2.5 becomes "2" and 3.5 becomes "4".
                    // Any other count is formatted by DoubleStelleUmrandung.
                    if(dimensiondec == 0)
                        strgetvalue = ((int)Math.Round(dimension)).ToString();
                    else
                        strgetvalue = NBaseKonverter.DoubleStelleUmrandung(dimension, dimensiondec);

                    return strgetvalue;
                    }
                }

            return base.ConvertTo(context, culture, value, destinationType);

            }

        public override object ConvertFrom(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
            {
            // value.ToString() is called without a null check. The text is normalised by
            // DoubleStringToString before the base DoubleConverter parses it using the given
            // culture.
            string strgetvalue = value.ToString();
            strgetvalue = NBaseKonverter.DoubleStringToString(strgetvalue);
            
            object getvalue = base.ConvertFrom(context, culture, strgetvalue);

            // The parsed double is checked against the property through the context before it is
            // returned to the grid.
            return DynamicPropertyDescriptor.Validate(getvalue, context);
            }
        }
    }
