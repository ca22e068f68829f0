 /*
  * Maps each NmTragerVerteilung value to a localized display text for a property grid drop-down,
  * and maps those texts back to enum values. Five choices are held in two parallel arrays filled
  * in the constructor, where m_str[i] is the text shown for m_int[i]. The standard-value list is
  * built from m_int, so the drop-down shows the choices in array order: lt_Werksdaten first and
  * Variable last.
  */
 using System;
using System.Text;
using System.Globalization;
using System.ComponentModel;
using System.ComponentModel.Design;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.FertigteileGUI.IxsaVex;

namespace Dormebex.FertigteileGUI.Converters {
//---------------------------------------------------------------------------
   public class NmTraegerVerteilungStr : StringConverter {
      private string[] m_str;
      private NmTragerVerteilung[] m_int;
      private StandardValuesCollection svc;

      public NmTraegerVerteilungStr() {
         // Sizes of 5 must match the hard-coded loop bounds in both conversion methods; a new enum
         // member needs a new slot in each array and a larger bound in both loops.
         m_str = new string[5];
         m_int = new NmTragerVerteilung[5];
         
         m_str[0] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_VERTEIL_WERK");
         m_str[1] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_VERTEIL_ABSTD_FIX");
         m_str[2] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_VERTEIL_RAND_FIX");
         m_str[3] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_VERTEIL_ABSTD_RAND_FIX");
         m_str[4] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_VERTEIL_VARIABEL");

         m_int[0] = NmTragerVerteilung.lt_Werksdaten;
         m_int[1] = NmTragerVerteilung.Abstd_fix;
         m_int[2] = NmTragerVerteilung.RandAbstd_fix;
         m_int[3] = NmTragerVerteilung.Abstd_RandAbstd_fix;
         m_int[4] = NmTragerVerteilung.Variable;

         // Created once here and reused by GetStandardValues, so the choices are fixed for the
         // life of the converter.
         svc = new StandardValuesCollection(m_int);
      }

      public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {
         return true;
      }

      public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) {
         return svc;
      }

      /// <summary>
      /// True restricts editing to the five listed values.
      /// </summary>
      public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {
         return true;
      }

      public override Object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, Object value, Type destinationType) {
         if (destinationType == typeof(string)) {
            if (value is NmTragerVerteilung) {
               // Conversion to text needs a non-null context; otherwise, or if no entry matches,
               // the base converter produces the text. For example, Abstd_fix matches at i = 1 and
               // returns m_str[1].
               if (context != null) {
                  for (int i = 0; i < 5; i++) {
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
               for (int i = 0; i < 5; i++) {
                  // Text comparison is culture-sensitive via string.CompareTo; a text equal to
                  // m_str[3], for example, returns Abstd_RandAbstd_fix, and unmatched text falls
                  // through to the base converter.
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
