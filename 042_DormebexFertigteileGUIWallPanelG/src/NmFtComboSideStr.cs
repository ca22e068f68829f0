/*
 * Converts between the side codes 0, 1 and 2 and their localized names, so a property grid shows a
 * fixed drop-down of three texts while the property keeps an int. The constructor fills two
 * parallel arrays, where index i pairs a text from WallPanelDLGNew.STR_TABLE with code i, and
 * wraps the codes in a standard values collection. ConvertTo maps a code to its text, and
 * ConvertFrom maps a text back to its code.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.ComponentModel;



namespace Dormebex.FertigteileGUI.WallPanelGUI
{
   public class NmFtComboSideStr : StringConverter
   {

      #region Private Member

      /// <summary>
      /// Parallel to m_int: m_str[i] is the display text for code m_int[i], so both arrays must
      /// keep the same order and length.
      /// </summary>
      private string[] m_str = null;
      private int[] m_int = null;
      private StandardValuesCollection svc = null;   

      #endregion

 
      #region Konstruktor

      public NmFtComboSideStr()
         : base()
      {
         //Hier werden beide Arrays gefüllt
         m_str = new string[3];
         m_int = new int[3];

         m_str[0] = WallPanelDLGNew.STR_TABLE.GetString("IDS_SIDE_TYPE_BOTH");
         m_str[1] = WallPanelDLGNew.STR_TABLE.GetString("IDS_SIDE_TYPE_SICHTBAR");
         m_str[2] = WallPanelDLGNew.STR_TABLE.GetString("IDS_SIDE_TYPE_UNSICHTBAR");

         m_int [0] = (int)0;
         m_int [1] = (int)1;
         m_int [2] = (int)2;

         // The collection holds the int codes, not the texts, so the grid turns each entry into
         // text through ConvertTo.
         svc = new StandardValuesCollection(m_int);
      }

      #endregion


      #region Override Methoden



      public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
      {
         return true;
      }
	
	
      public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
      {
         return svc;
      }
	


      /// <summary>
      /// Returning true limits the grid to the three listed values, with no free-text entry.
      /// </summary>
      public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
      {
         return true;
      }

		
		

      public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture,  object value, Type destinationType)
      {
      
         //Wenn der Wert zu einem gültige string konvertiert werden soll, muss der Wert >= 0 und kleiner als die Anzahl der Elemente in der Liste
         //und der Typ muss ein a string sein 
      
         if (destinationType == typeof(string) && value is int && context != null)
         {
            // Example: value 1 matches m_int[1] and returns m_str[1]. A value outside 0 to 2, or a
            // null context, drops through to the base conversion, which gives the number's plain
            // text.
            for (int i = 0; i < 3; i++)
            {
               if (((int)value).CompareTo(m_int[i]) == 0)
               {	
                  return m_str[i];
               }
            }
         }

         return base.ConvertTo(context, culture, value, destinationType);
      }

		

      public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
      {
			
         if (value is string && context != null)
         {
            for (int i = 0; i < 3; i++)
            {
               // The text must match exactly under string.CompareTo before its code is returned.
               // Unmatched text goes to the base StringConverter, which hands the string back
               // unchanged.
               if (((string)value).CompareTo(m_str[i]) == 0)
               {
                  return m_int[i];
               }
            }
         }
    
         return base.ConvertFrom(context, culture, value);
      }

      #endregion
   }
}
