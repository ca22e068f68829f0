/*
 * Lets a property grid offer a choice between two display modes for lock status and apply that
 * choice. NemNETDarstellungStr pairs each NemNETDarstellung value with a localized label from
 * StatusLockHandlingDlg.STR_TABLE, so the grid shows a fixed drop-down of labels. PG_Display_Data
 * exposes the Darstellungstype property that uses this converter. Setting the property always
 * stores the new value. It only passes the value to NemAll_Fertigteile when
 * StatusLockHandlingDlg.ptrArrayData is non-zero.
 */
namespace Dormebex.FertigteileGUI.StatusLockHandlingGUI
{
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Globalization;
    using System.Windows.Forms;

    using Dormebex.PropertyGrid;
    using Dormebex.PropertyGrid.Attribut;
    using Dormebex.PropertyGrid.Commands;
    using Dormebex.PropertyGrid.Descriptor;
    using Dormebex.Interfaces;

    /// <summary>
    /// Auswahlmoeglichkeiten fuer Darstellung
    /// </summary>
    public class NemNETDarstellungStr : StringConverter
    {
        /// <summary>
        /// m_str and m_int are parallel arrays, so m_str[i] is the label for m_int[i]; both
        /// conversion loops assume exactly two entries.
        /// </summary>
        private string[]  m_str;
        private NemNETDarstellung[] m_int;
        private TypeConverter.StandardValuesCollection svc;

        public NemNETDarstellungStr()
        {
            m_str = new string[2];
            m_int = new NemNETDarstellung[2];
            m_str[0] = StatusLockHandlingDlg.STR_TABLE.GetString("Combo.Darstellung.keine");
            m_str[1] = StatusLockHandlingDlg.STR_TABLE.GetString("Combo.Darstellung.locking");
            m_int[0] = NemNETDarstellung.keine_Darstellung;
            m_int[1] = NemNETDarstellung.locking_Darstellung;
            // The standard values are the enum values, not the labels; the grid gets each label
            // through ConvertTo.
            svc = new TypeConverter.StandardValuesCollection(m_int);
        }

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context) 
        {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) 
        {
            return svc;
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context) 
        {
            return true;
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType) 
        {
            // Labels are only returned when a context is supplied; without one, or for other
            // types, the base conversion is used.
            if ( destinationType == typeof(string) && value is NemNETDarstellung && context != null) 
            {
                for ( int i = 0; i < 2; i++)
                {
                    if ( ((NemNETDarstellung)value).CompareTo(m_int[i]) == 0)
                        return m_str[i];
                }
            }
            return base.ConvertTo (context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value) 
        {
            // This reverses ConvertTo by comparing the text against each label; text that matches
            // neither label goes to the base conversion.
            if ( value is string && context != null) 
            {
                for ( int i = 0; i < 2; i++)
                {
                    if ( ((string)value).CompareTo(m_str[i]) == 0)
                        return m_int[i];
                }
            }
            return base.ConvertFrom(context, culture, value);
        }
    }
    /// <summary>
    /// Darstellung
    /// </summary>
    [GlobalizedType(BaseName = "StatusLockHandlingStringTable")]
    public class PG_Display_Data : DynamicTypeDescriptor
    {
        NemNETDarstellung m_iDarstellungstype;

         [PropertyOrder(0)]
         [GlobalizedProperty(DisplayNameId = "PG.Darstellung.Darstellungsvariante", DescriptionId = "PG.Darstellung.Darstellungsvariante.Desc")]
         [TypeConverter(typeof(NemNETDarstellungStr))]
         public NemNETDarstellung Darstellungstype
         {
             get { return m_iDarstellungstype; }
             set 
             { 
                 // The field is set before the check, so the getter reflects the choice even when
                 // nothing is passed on.
                 m_iDarstellungstype = value;
                 //!< nur wenn Teil selektiert aendern
                 if (StatusLockHandlingDlg.ptrArrayData != IntPtr.Zero)
                 {
                     //!< aktuell bei Dialog
                     NemAll_Fertigteile.External_Modal_Ende();

                     //!< Darstellung aendern
                     NemAll_Fertigteile.LiefSymbol_SichtbarkeitSchalten_3((int)m_iDarstellungstype);

                     //!< Stand der Palette wiederherstellen
                     NemAll_Fertigteile.External_Modal_Start();
                 }
             }
         }

        public PG_Display_Data()
        {            
            m_iDarstellungstype = NemNETDarstellung.keine_Darstellung;
            
            AddPropertyCommands();
            // Set_Visibility looks the command up by name, so it must run after
            // AddPropertyCommands has added it.
            Set_Visibility();
            AddValidationCommands();
        }
        
        private void AddPropertyCommands()
        {
            // The name must match the Darstellungstype property exactly, because Set_Visibility
            // finds the command by this string.
            PropertyCommands.Add(new PropertyCommand("Darstellungstype", true, false));
        }

        private void Set_Visibility()
        {
            PropertyCommands["Darstellungstype"].Visible = true;
        }

        private void AddValidationCommands()
        {
        }
    }      
}
