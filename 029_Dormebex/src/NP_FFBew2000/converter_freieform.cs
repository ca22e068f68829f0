/*
 * Expandable property-grid converters that show a free form's shank or corner as "number/count".
 * The shank converter only formats text, and only when the grid's instance is the free form
 * itself. The corner converter also finds the free form through quick input, marks an out-of-range
 * number with "?", and accepts typed input. It takes the part before '/', validates it as a corner
 * number from 1 to the corner count, stores it in EckNummer and returns the result of
 * DynamicPropertyDescriptor.Validate.
 */
using System;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.SyvoLix;

namespace Dormebex.NP_FFBew2000
{
    public class Converter_PG_BewFreieFormSchenkel_Data : System.ComponentModel.ExpandableObjectConverter
    {
        public Converter_PG_BewFreieFormSchenkel_Data()
            : base()
        {
        }

        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) &&
                value is PG_BewFreieFormSchenkel_Data &&
                context != null)
            {
                if (context.Instance is PG_BewFreieForm_Data)
                {                    
                    PG_BewFreieFormSchenkel_Data pbext = (PG_BewFreieFormSchenkel_Data)value;
                    // Example: shank 2 of a form with SchenkelAnzahl 5 is shown as "2/5"; any
                    // other instance type falls through to the base text.
                    return (pbext.SchenkelNummer.ToString() + "/" + (context.Instance as PG_BewFreieForm_Data).SchenkelAnzahl.ToString());
                }
            }

            return base.ConvertTo(context, culture, value, destinationType);
        }
    }

    public class Converter_PG_BewFreieFormEcke_Data : System.ComponentModel.ExpandableObjectConverter
    {
        public Converter_PG_BewFreieFormEcke_Data()
            : base()
        {
        }

        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) &&
                value is PG_BewFreieFormEcke_Data &&
                context != null)
            {
                PG_BewFreieFormEcke_Data pbext = (PG_BewFreieFormEcke_Data)value;
                PG_BewFreieForm_Data pg_data;
                // The form is either the instance itself or, in quick input, the object the
                // property descriptor resolves to.
                if (context.Instance is PG_BewFreieForm_Data)
                {
                    pg_data = context.Instance as PG_BewFreieForm_Data;                    
                    return ViewedString(pbext, pg_data);
                }
                else
                {
                    if (context.Instance is PG_QuickInput_Data)
                    {
                        object val = ((PG_QuickInput_Data)(context.Instance)).GetInstanceOfProperty(context.PropertyDescriptor);
                        if (val != null && val is PG_BewFreieForm_Data)
                        {
                            pg_data = val as PG_BewFreieForm_Data;
                            return ViewedString(pbext, pg_data);
                        }
                    }
                }
            }

            return base.ConvertTo(context, culture, value, destinationType);
        }


        public override bool CanConvertFrom(System.ComponentModel.ITypeDescriptorContext context, Type sourceType)
        {
            // Claims every source type; only strings are handled below, and everything else goes
            // to the base converter.
            return true;
        }

        public override object ConvertFrom(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (value is string)
            {
                object obj = context.PropertyDescriptor.GetValue(context.Instance);
                if (obj is PG_BewFreieFormEcke_Data)
                {
                    string val = (string)value;
                    // Only the part before '/' is parsed, so "2/5" gives 2. A leading '/' (index
                    // 0) is left in place, so int.Parse then throws a FormatException.
                    int index = val.IndexOf('/');
                    if (index > 0)
                    {
                        val = val.Substring(0, index);
                    }

                    PG_BewFreieFormEcke_Data EckeData = obj as PG_BewFreieFormEcke_Data;

                    int CurrValue;
                    // "?" is the placeholder ViewedString writes, and it is read back as the last
                    // corner, EckeData.Count.
                    if (val == "?") 
                        CurrValue = EckeData.EckeData.Count;
                    else
                        CurrValue = int.Parse(val);
                    
                    int Anzahl = EckeData.EckeData.Count;
                    // With an empty list the range becomes 0..0, and the CurrValue > 0 check below
                    // still rejects 0, so any input then throws.
                    PropertyValidationCommand Validation = new PropertyValidationCommand(string.Empty, Math.Min(1, Anzahl), Anzahl);
                    FailureArgs FailArgs = new FailureArgs();
                    bool ok = Validation.isValid(CurrValue, FailArgs);
                    // Example: with 3 corners, 1 to 3 are stored, while 0 or 4 throw the exception
                    // built from FailArgs.
                    if (ok && CurrValue <= EckeData.EckeData.Count && CurrValue > 0)
                    {
                        EckeData.EckNummer = CurrValue;
                    }
                    else
                    {
                        throw FailArgs.FromFailureException();
                    }
                    return DynamicPropertyDescriptor.Validate(EckeData, context);
                }
            }

            return base.ConvertFrom(context, culture, value);
        }

        /// <summary>
        /// In Search mode a number must be below EckeData.Count and the count shown is EckeAnzahl
        /// minus one; otherwise the number may equal Count. Example with Count 3 and EckNummer 3:
        /// Search with EckeAnzahl 4 shows "?/3", while other modes with EckeAnzahl 4 show "3/4".
        /// </summary>
        private string ViewedString(PG_BewFreieFormEcke_Data eckeData, PG_BewFreieForm_Data data)
        {
            string eckNummer = "?";
            string eckenAnzahl = "0";

            if (data.ActivityType == ActivityType.Search)
            {
                if (eckeData.EckNummer < eckeData.EckeData.Count)
                {
                    eckNummer = eckeData.EckNummer.ToString();
                }
                eckenAnzahl = (data.EckeAnzahl - 1).ToString();
            }
            else
            {
                if (eckeData.EckNummer < (eckeData.EckeData.Count + 1))
                {
                    eckNummer = eckeData.EckNummer.ToString();
                }
                eckenAnzahl = data.EckeAnzahl.ToString();
            }

            string Str = eckNummer + "/" + eckenAnzahl;
            return Str;
        }
    }
}
