using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.FertigteileGUI.Input_Einbauteil
{
   /// <summary>
   /// Shows a built-in part input as one row "file / entry" (its ToString) that expands into
   /// Datei and Eintrag.
   /// </summary>
   public class Input_EinbauteilConverter : ExpandableObjectConverter
   {
      public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
      {
         if (destinationType == typeof(string) && value is Input_Einbauteil)
            return ((Input_Einbauteil)value).ToString();
         return base.ConvertTo(context, culture, value, destinationType);
      }
   }
}
