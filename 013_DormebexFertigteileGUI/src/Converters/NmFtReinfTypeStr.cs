 /*
  * Lets a property grid edit a NemNet_NmFtReinfType value through a fixed drop-down of two
  * localized texts. The constructor fills two parallel arrays so that index i pairs a display text
  * with its enum value, and hands the enum values to the grid as the standard-value list.
  * ConvertTo maps an enum value to its text and ConvertFrom maps the text back, so both arrays
  * must keep the same order.
  */
 using System;
using System.Text;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Text;
using System.Globalization;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.FertigteileGUI.IxsaVex;

namespace Dormebex.FertigteileGUI.Converters {
//---------------------------------------------------------------------------
   public class NmFtReinfTypeStr : StringConverter {
      private string[] m_str;
      private NemNet_NmFtReinfType[] m_int;
      private StandardValuesCollection svc;

      public NmFtReinfTypeStr() {
         // Both arrays hold two entries, matching the loop bound of 2 in ConvertTo and
         // ConvertFrom, so adding a choice means changing the sizes and both loops together.
         m_str = new string[2];
         m_int = new NemNet_NmFtReinfType[2];
         
         m_str[0] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_BILDUNG_NACH_TYP");
         m_str[1] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_BILDUNG_NACH_AS");

         m_int[0] = NemNet_NmFtReinfType.Typ;
         m_int[1] = NemNet_NmFtReinfType.As;

         // The list is built once per converter instance and returned unchanged by every
         // GetStandardValues call.
         svc = new StandardValuesCollection(m_int);
      }

      public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {
         return true;
      }

      public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) {
         return svc;
      }

      /// <summary>
      /// True marks the list as complete, so the grid offers only these two values and no free
      /// text.
      /// </summary>
      public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {
         return true;
      }

      public override Object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, Object value, Type destinationType) {
         if (destinationType == typeof(string)) {
            if (value is NemNet_NmFtReinfType) {
               // Without a context, or for a value not found in m_int, the loop is skipped or runs
               // out and the base converter produces the text instead.
               if (context != null) {
                  for (int i = 0; i < 2; i++) {
                     if (((Enum)value).CompareTo(m_int[i]) == 0) {
                        return m_str[i];
                     }
                  }
               }
            }
         }
         // For items that don't match just return base.
         return base.ConvertTo(context, culture, value, destinationType);
      }

      public override Object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, Object value) {
         if (value is string) {
            if (context != null) {
               for (int i = 0; i < 2; i++) {
                  // The incoming text must equal a stored display text under the current culture's
                  // comparison; any other string is passed on to the base converter.
                  if (((string)value).CompareTo(m_str[i]) == 0) {
                     return m_int[i];
                  }
               }
            }
         }
         // For items that don't match just return base.
         return base.ConvertFrom(context, culture, value);
      }
    }
}
//---------------------------------------------------------------------------
