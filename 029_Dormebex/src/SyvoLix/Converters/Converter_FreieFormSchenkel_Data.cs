/*
 * Expandable property-grid converter that shows a free form's shank as "number/count" and accepts
 * a typed shank number. Display finds the PG_BewFreieForm_Data either as the instance or through
 * quick input, and marks an out-of-range number with "?". Input takes the part before '/', reads
 * "?" as the last shank, and validates the number against 1 to the shank count. It then stores the
 * number in SchenkelNummer, calls SetPropertyCommands, and returns
 * DynamicPropertyDescriptor.Validate. It follows the same steps as
 * Converter_PG_BewFreieFormEcke_Data, applied to shanks.
 */
using System;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using Dormebex.NP_FFBew2000;

namespace Dormebex.SyvoLix.Converters
{
    public class Converter_FreieFormSchenkel_Data : System.ComponentModel.ExpandableObjectConverter
    {
        public Converter_FreieFormSchenkel_Data()
            : base()
        {
        }

        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destType)
        {
            if (destType == typeof(string) &&
                value is PG_BewFreieFormSchenkel_Data &&
                context != null)
            {
                PG_BewFreieFormSchenkel_Data pbext = (PG_BewFreieFormSchenkel_Data)value;               
                PG_BewFreieForm_Data pg_data;
                // The form is either the instance itself or, in quick input, the object the
                // property descriptor resolves to; with neither, the base text is used.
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

            return base.ConvertTo(context, culture, value, destType);
        }

        public override bool CanConvertFrom(System.ComponentModel.ITypeDescriptorContext context, Type sourceType)
        {
            // Claims every source type; non-string values still go to the base converter.
            return true;
        }

        public override object ConvertFrom(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (value is string)
            {
                object obj = context.PropertyDescriptor.GetValue(context.Instance);
                if (obj is PG_BewFreieFormSchenkel_Data)
                {
                    string val = (string)value;
                    // "3/6" is cut to "3". A string starting with '/' keeps its slash and makes
                    // int.Parse throw a FormatException.
                    int index = val.IndexOf('/');
                    if (index > 0)
                    {
                        val = val.Substring(0, index);
                    }

                    PG_BewFreieFormSchenkel_Data SchenkelData = obj as PG_BewFreieFormSchenkel_Data;

                    int CurrValue;
                    // "?" is the placeholder ViewedString writes, and it is read back as the last
                    // shank, SchenkelData.Count.
                    if (val == "?")
                        CurrValue = SchenkelData.SchenkelData.Count;
                    else
                        CurrValue = int.Parse(val);

                    int Anzahl = SchenkelData.SchenkelData.Count;
                    // For an empty list the range is 0..0, and the CurrValue > 0 check below still
                    // rejects 0.
                    PropertyValidationCommand Validation = new PropertyValidationCommand(string.Empty, Math.Min(1, Anzahl), Anzahl);
                    FailureArgs FailArgs = new FailureArgs();
                    bool ok = Validation.isValid(CurrValue, FailArgs);
                    // Example: with 4 shanks, 1 to 4 are accepted, while 0 or 5 throw the
                    // exception built from FailArgs.
                    if (ok && CurrValue <= SchenkelData.SchenkelData.Count && CurrValue > 0)
                    {
                        SchenkelData.SchenkelNummer = CurrValue;
                        // Runs only after SchenkelNummer has changed.
                        SchenkelData.SetPropertyCommands();
                    }
                    else
                    {
                        throw FailArgs.FromFailureException();
                    }
                    return DynamicPropertyDescriptor.Validate(SchenkelData, context);

                }
            }

            return base.ConvertFrom(context, culture, value);
        }

        /// <summary>
        /// In Search mode the number must be below SchenkelData.Count and the count shown is
        /// SchenkelAnzahl minus one; in other modes the number may equal Count. Example with Count
        /// 4 and SchenkelNummer 4: Search with SchenkelAnzahl 5 shows "?/4", while other modes with
        /// SchenkelAnzahl 5 show "4/5".
        /// </summary>
        private string ViewedString(PG_BewFreieFormSchenkel_Data schenkelData, PG_BewFreieForm_Data data)
        {
            string skNummer = "?";
            string skAnzahl = "0";

            if (data.ActivityType == ActivityType.Search)
            {
                if (schenkelData.SchenkelNummer < schenkelData.SchenkelData.Count)
                {
                    skNummer = schenkelData.SchenkelNummer.ToString();
                }
                skAnzahl = (data.SchenkelAnzahl - 1).ToString();
            }
            else
            {
                if (schenkelData.SchenkelNummer < (schenkelData.SchenkelData.Count + 1))
                {
                    skNummer = schenkelData.SchenkelNummer.ToString();
                }
                skAnzahl = data.SchenkelAnzahl.ToString();
            }


            string Str = skNummer + "/" + skAnzahl;
            return Str;
        }
    }
}
