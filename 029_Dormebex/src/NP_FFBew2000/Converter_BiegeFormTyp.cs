using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.Resource;

namespace Dormebex.NP_FFBew2000
{
    /// <summary>
    /// The position's form (FFBewehrung) as a list of the forms of its list item, each shown with its
    /// text ("IDS_FORM_" + form). The forms of an item are those its graphic offers
    /// (NP_FFBew2000_UC.ObjectInGraphicIsClicked), grouped as NP_FFBew2000_UC.GetStabformTyp groups them;
    /// a pick sets FFBewehrung, which switches the form (BendingFormIsChanged). The row names it from its own
    /// namespace; 017's Dormebex.SyvoLix.Converter_BiegeFormTyp lists the bending dialog's types.
    /// </summary>
    public class Converter_BiegeFormTyp : StringConverter
    {
        static NemStringTable m_strTable = new NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");

        static readonly string[][] m_Forms =
        {
            new string[] { "ExpForm13", "ExpForm12", "ExpForm24e", "ExpForm24f", "ExpForm15" },
            new string[] { "ExpForm16.1", "ExpForm16.2", "ExpForm17", "ExpForm21" },
            new string[] { "ExpForm1", "ExpForm4", "ExpForm2" },
            new string[] { "ExpForm18", "ExpForm19" },
            new string[] { "Frei" },
            new string[] { "Kreis", "Flaeche" },
            new string[] { "Form26" },
            new string[] { "Form20" },
            new string[] { "ExpForm51", "ExpForm52" },
            new string[] { "Form25" }
        };

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            return true;
        }

        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            string form = (string)context.PropertyDescriptor.GetValue(context.Instance);
            // The straight bar shown as a point ("Eisen als Punkt") is the straight bar of its item.
            if (form == "Form27")
                form = "ExpForm1";
            foreach (string[] forms in m_Forms)
                if (Array.IndexOf(forms, form) >= 0)
                    return new StandardValuesCollection(forms);
            return new StandardValuesCollection(new string[] { form });
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value is string)
            {
                string text = m_strTable.GetString("IDS_FORM_" + value);
                return text == "IDS_FORM_" + value ? value : text;
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string)
                foreach (string[] forms in m_Forms)
                    foreach (string form in forms)
                        if (m_strTable.GetString("IDS_FORM_" + form) == (string)value)
                            return form;
            return base.ConvertFrom(context, culture, value);
        }
    }
}
