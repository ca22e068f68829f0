 /*
  * Holds two property grid converters that turn enum values into localized drop-down texts and
  * back. NmWaReinforceModeStr covers three NmWaReinforceModeGUI choices and NmTragerErmittlungStr
  * covers four NmTragerErmittlung choices. Each one fills parallel text and value arrays in its
  * constructor, exposes the values as an exclusive standard-value list, and maps between the two
  * by a linear search over the shared index. Unmatched values, and calls whose context is null
  * except in NmTragerErmittlungStr.ConvertTo, are left to the StringConverter base.
  */
 using System;
using System.Text;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Windows.Forms;
using System.Drawing.Text;
using System.Globalization;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.FertigteileGUI.IxsaVex;
//---------------------------------------------------------------------------
namespace Dormebex.FertigteileGUI.Converters { 
//---------------------------------------------------------------------------
	public class NmWaReinforceModeStr : StringConverter {
      /// <summary>
      /// m_str[i] is the display text for m_int[i]; both conversion methods rely on this shared
      /// index.
      /// </summary>
      private string[] m_str;
      private NmWaReinforceModeGUI[] m_int;
      private StandardValuesCollection svc;      

		public NmWaReinforceModeStr() {
         // Three slots each, matching the loop bound of 3 in both conversion methods.
         m_str = new string[3];
         m_int = new NmWaReinforceModeGUI[3];
         
         m_str[0] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_BEW_KEINE");
         m_str[1] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_BEW_EINSCHAL");
         m_str[2] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_BEW_ZWEISCHAL");

         m_int[0] = NmWaReinforceModeGUI.nein;
         m_int[1] = NmWaReinforceModeGUI.Single;
         m_int[2] = NmWaReinforceModeGUI.Double;

         // The grid lists nein, Single and Double in this array order.
         svc = new StandardValuesCollection(m_int);
		}

      public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {
         return true;
      }

      public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) {
         return svc;
      }

      public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {
         // True restricts the property to the three listed modes.
         return true;
      }

      public override Object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, Object value, Type destinationType) {
         if (destinationType == typeof(string)) {
            if (value is NmWaReinforceModeGUI) {
               // Conversion to text requires a context; for example, with a context, Double is
               // found at i = 2 and m_str[2] is returned, while without one the base converter
               // handles it.
               if (context != null) {
                  for (int i = 0; i < 3; i++) {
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
               for (int i = 0; i < 3; i++) {
                  // A display text found by culture-sensitive comparison returns its enum value;
                  // unmatched text goes to the base converter.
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
//---------------------------------------------------------------------------
    public class NmTragerErmittlungStr : StringConverter {
      /// <summary>
      /// Parallel arrays as in the class above: the text at each index belongs to the enum value at
      /// the same index.
      /// </summary>
      private string[] m_str;
      private NmTragerErmittlung[] m_int;
      private StandardValuesCollection svc;      

		public NmTragerErmittlungStr() {
         // Four slots each, matching the loop bound of 4 in both conversion methods.
         m_str = new string[4];
         m_int = new NmTragerErmittlung[4];
         
         m_str[0] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_ERMITT_VAR_1");
         m_str[1] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_ERMITT_VAR_2");
         m_str[2] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_ERMITT_VAR_3");
         m_str[3] = HelpStringTbl.IxsaVex_StrTable.GetString("IDS_SCHALE_GITTER_ERMITT_MANUELL");

         m_int[0] = NmTragerErmittlung.Variante_1;
         m_int[1] = NmTragerErmittlung.Variante_2;
         m_int[2] = NmTragerErmittlung.Variante_3;
         m_int[3] = NmTragerErmittlung.Manuell;

         // The grid lists Variante_1, Variante_2, Variante_3 and Manuell in this order.
         svc = new StandardValuesCollection(m_int);
		}

      public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {
         return true;
      }

      public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) {
         return svc;
      }

      public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) {
         // True restricts the property to the four listed values.
         return true;
      }

      public override Object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, Object value, Type destinationType) {
         if (destinationType == typeof(string)) {
            // Unlike ConvertFrom and the other converters here, no context check is made, so the
            // localized text is returned even when context is null.
            if (value is NmTragerErmittlung) {
               for (int i = 0; i < 4; i++) {
                  if (((Enum)value).CompareTo(m_int[i]) == 0) {
                     return m_str[i];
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
               for (int i = 0; i < 4; i++) {
                  // A matching display text returns its enum value, e.g. m_str[3] yields Manuell;
                  // this direction still needs a non-null context.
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
