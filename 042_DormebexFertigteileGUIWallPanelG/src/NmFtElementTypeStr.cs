using System;
using System.ComponentModel;
using System.Globalization;
using Dormebex.Interfaces ;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
	/// <summary>
	/// Converter between single NmFtElementType values into strings
	/// Filters for specific column objects could use this object
	/// </summary>
	public class NmFtElementTypeStr : StringConverter
	{
        private string[]					m_str;		/**< Text Representation*/
        private NmFtElementType[]			m_int;		/**< ID Representation*/
		private StandardValuesCollection	svc;		/**< Pulldownliste Komplett*/

		/// <summary>
		///		NmFtElementStr constructor
		/// </summary>
		public NmFtElementTypeStr()
		{
            // create text/id representation arrays
            m_str = new string[2];
            // The two arrays are parallel: index i of m_str is the display text for index i of
            // m_int. The loops below hard-code 2, so adding a type means growing both arrays and
            // both loop bounds together.
            m_int = new NmFtElementType[2];
            
            // The texts come from the dialog string table when the converter is constructed.
            // ConvertFrom compares against these exact strings, so a change of language after
            // construction would no longer match.
            m_str[0]	= WallPanelDLGNew.STR_TABLE.GetString("IDS_ELEMENT_TYPE_MASSIV");
            m_str[1]	= WallPanelDLGNew.STR_TABLE.GetString("IDS_ELEMENT_TYPE_SANDWICH");
            
            m_int[0]	= NmFtElementType.NmGT_SOLID_WALL_ELEMENT;
            m_int[1]	= NmFtElementType.NmGT_SANDWICH_WALL_ELEMENT;

			// The dropdown offers the enum values, not the strings. The grid turns each value into
			// text through ConvertTo, so the list order follows m_int: solid first, then sandwich.
			svc			= new StandardValuesCollection(m_int);
		}

        /// <summary>
        ///     Check if a dropdown list with values for CAD Attribute should be shown or not
        /// </summary>
        /// <param name="context">TypeDescriptorcontext</param>
        /// <returns>returns True if a dropdown list is disponible and False if not</returns>
        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }
        
        /// <summary>
        ///		Funktion gets the Values of the NmFtElementStr
        /// </summary>
        /// <param name="context"></param>
        /// <returns>StandardValuesCollection</returns>
        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return svc;
        }

        /// <summary>
        ///		NmFtElementStr Overridebool GetStandardValuesExclusive(ITypeDescriptorContext context)  Exclusive return true
        /// </summary>
        /// <param name="context"></param>
        /// <returns>Alway true</returns>
        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            // Exclusive means the grid offers only the two listed values and not free text entry,
            // so ConvertFrom normally receives one of the m_str strings.
            return true;
        }

        /// <summary>
        ///		NmFtElementStr Override bool ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType
        /// </summary>
        /// <param name="context"></param>
        /// <param name="culture"></param>
        /// <param name="value"></param>
        /// <param name="destinationType"></param>
        /// <returns>Object</returns>
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            // The mapping is used only when a context is supplied. Without one, or for a value not
            // in m_int, the call falls through to the base StringConverter.
            if (destinationType == typeof(string) && value is NmFtElementType)
                if (null != context)
                {
                    for(int i=0; i<2; i++)
                    {
                        if (((NmFtElementType)value).CompareTo(m_int[i]) == 0)
                           return m_str[i];
                    }
                }   
                
            return base.ConvertTo(context, culture, value, destinationType);
        }

        /// <summary>
        ///		NmFtElementStr Override bool ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        /// </summary>
        /// <param name="context"></param>
        /// <param name="culture"></param>
        /// <param name="value"></param>
        /// <returns>Type Object</returns>
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            // An exact, case-sensitive, culture-sensitive string compare. Text that matches
            // neither entry, or any text passed without a context, goes to the base converter
            // instead of becoming an enum value.
            if (value is string)
                if (null!=context)
                {
                    for(int i=0; i<2; i++)
                    {
                        if (((string)value).CompareTo(m_str[i]) == 0)
                           return m_int[i];
                    }      
                }   
            
            return base.ConvertFrom(context, culture, value);
        }
	}
}
