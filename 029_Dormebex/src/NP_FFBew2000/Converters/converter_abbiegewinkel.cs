/*
 * Angle converter for shank properties. When the edited shank's type is Kroepfung it blanks the
 * angle: ConvertTo and ConvertFrom return an empty string, and CanConvertTo and CanConvertFrom
 * return false. For every other case the inherited Converter_Angle behaviour applies. A
 * non-exclusive list of five suggested values is offered, but only when the context's instance is
 * not a PG_BewFreieFormSchenkel_Data.
 */
using System;
using System.ComponentModel;
using Dormebex.TypeConverters;

namespace Dormebex.NP_FFBew2000.Converters
{
    class Converter_Abbiegewinkel : Converter_Angle
    {
        /// <summary>
        /// Suggested angles 15, 30, 45, 60 and 75, filled by InitializeStandardData.
        /// </summary>
        double[] m_StandardData;

        public Converter_Abbiegewinkel()
            : base()
        {
            InitializeStandardData();
        }

        /// <summary>
        /// actunit is only forwarded to the base constructor.
        /// </summary>
        public Converter_Abbiegewinkel( int actunit )
            : base( actunit )
        {
            InitializeStandardData();
        }

        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (context != null)
            {
                if (context.Instance is PG_BewFreieFormSchenkel_Data)
                {
                    PG_BewFreieFormSchenkel_Data pgData = (PG_BewFreieFormSchenkel_Data)context.Instance;
                    // A Kroepfung shank shows an empty cell instead of the base conversion of its
                    // angle.
                    if (pgData.SchenkelTyp_n == SchenkelTyp.Kroepfung)
                    {
                        return string.Empty;
                    }
                }
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }        

        public override object ConvertFrom(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {            
            // Same rule on input: for a Kroepfung shank any entered value becomes an empty string
            // and never reaches the base parser.
            if( context.Instance is PG_BewFreieFormSchenkel_Data )
            {
                PG_BewFreieFormSchenkel_Data pgData = ( PG_BewFreieFormSchenkel_Data )context.Instance;
                if( pgData.SchenkelTyp_n == SchenkelTyp.Kroepfung )
                {
                    return string.Empty;
                }
            }
            return base.ConvertFrom( context, culture, value );
        }

        public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext context, Type destinationType)
        {
            if (context != null)
            {
                if (context.Instance is PG_BewFreieFormSchenkel_Data)
                {
                    PG_BewFreieFormSchenkel_Data pgData = (PG_BewFreieFormSchenkel_Data)context.Instance;
                    // Reporting false here and in CanConvertFrom keeps the Kroepfung case
                    // consistent with the blanked conversions above.
                    if (pgData.SchenkelTyp_n == SchenkelTyp.Kroepfung)
                    {
                        return false;
                    }
                }
            }
            return base.CanConvertTo(context, destinationType);
        }
        
        public override bool CanConvertFrom(System.ComponentModel.ITypeDescriptorContext context, Type sourceType)
        {
            if( context.Instance is PG_BewFreieFormSchenkel_Data )
            {
                PG_BewFreieFormSchenkel_Data pgData = ( PG_BewFreieFormSchenkel_Data )context.Instance;
                if (pgData.SchenkelTyp_n == SchenkelTyp.Kroepfung)
                {
                    return false;
                }
            }
            return base.CanConvertFrom( context, sourceType );
        }

        

        private void InitializeStandardData()
        {
            m_StandardData = new double[5];
            m_StandardData[0] = 15.0;
            m_StandardData[1] = 30.0;
            m_StandardData[2] = 45.0;
            m_StandardData[3] = 60.0;
            m_StandardData[4] = 75.0;
        }

        public override bool GetStandardValuesSupported(System.ComponentModel.ITypeDescriptorContext context)
        {
            // The list is offered only for other instance types; a shank instance or a null
            // context gets no drop-down.
            if (context != null)
            {                
                if (context.Instance is PG_BewFreieFormSchenkel_Data)
                {                    
                    return false;
                }
                else
                {
                    return true;
                }
            }
            else
                return false;

        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            // Non-exclusive, so values other than the five suggestions can still be typed.
            return false;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {            
            // The array is rebuilt on every call, so the collection always holds the same five
            // values.
            InitializeStandardData();            
            return new TypeConverter.StandardValuesCollection(m_StandardData);
        }
    }
}
