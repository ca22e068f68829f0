/*
 * Maps between stored form codes and localized display texts for a property-grid drop-down, active
 * only when the edited object's bar type is MoniSeil. Every conversion call first runs Initialize
 * with the current context. Initialize reads the bar type either straight from a
 * PG_BewExpForm_Data instance or, for quick input, from the object the property descriptor points
 * to, and then rebuilds the three paired tables or clears them. ConvertTo turns a stored code into
 * its text through GetString, and ConvertFrom turns a text back through GetData. When the tables
 * are inactive, both fall back to StringConverter. The tables are per-instance state, so lookups
 * reflect the context of the latest call.
 */
using System;
using System.Text;
using Dormebex.Resource;
using Dormebex.SyvoLix;
using System.ComponentModel;

namespace Dormebex.NP_FFBew2000
{
    public class Converter_UebergreifungsTyp : StringConverter
    {
        /// <summary>
        /// Static, so the string table is loaded once and shared by every converter instance.
        /// </summary>
        static NemStringTable m_strTable = new NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        /// <summary>
        /// Parallel arrays: entry i of m_comboStrings is the text shown for entry i of m_comboData.
        /// </summary>
        private string[] m_comboStrings;
        private string[] m_comboData;
        /// <summary>
        /// Bounds both lookups; zero makes GetString and GetData return an empty string.
        /// </summary>
        private int m_comboCount;
        private bool m_initialized;

        public Converter_UebergreifungsTyp()
        {
            m_initialized = false;
        }

        private void Initialize(ITypeDescriptorContext context)
        {
            // With no context, the flag and tables from the previous call stay as they were.
            if (context == null) return;

            // Stays TStahl when the instance is of neither supported type, which leads to the
            // reset branch below.
            EisenTyp eiset = EisenTyp.TStahl;
            if (context.Instance is PG_BewExpForm_Data)
            {
                eiset = (context.Instance as PG_BewExpForm_Data).EisenTyp();
            }
            else if( context.Instance is Dormebex.DordaVik.PG_Data.PG_QuickInput_Data )
            {
                // In quick input the edited object is not the instance itself but is fetched
                // through the property descriptor.
                object val = ((Dormebex.DordaVik.PG_Data.PG_QuickInput_Data)(context.Instance)).GetInstanceOfProperty( context.PropertyDescriptor );
                if( val != null && val is PG_BewExpForm_Data )
                    eiset = (val as PG_BewExpForm_Data).EisenTyp();
            }

            if( !( eiset == EisenTyp.MoniSeil ) )
            {
                m_initialized = false;
                m_comboCount = 0;
                m_comboData = null;
                return;
            }

            // The flag and tables are reset whenever a context of another bar type is seen.
            m_initialized = true;

            // Example: GetString("ExpForm12") matches index 1 and returns the IDS_UEBERGR_SCHENKEL
            // text, and GetData of that text gives back "ExpForm12".
            m_comboCount = 3;
            m_comboStrings = new string[ m_comboCount ];
            m_comboData = new string[ m_comboCount ];
            m_comboStrings[ 0 ] = m_strTable.GetString( "IDS_UEBERGR_SEITE" );
            m_comboStrings[ 1 ] = m_strTable.GetString( "IDS_UEBERGR_SCHENKEL" );
            m_comboStrings[ 2 ] = m_strTable.GetString( "IDS_UEBERGR_ECKE" );
            m_comboData[ 0 ] = "ExpForm24e";
            m_comboData[ 1 ] = "ExpForm12";
            m_comboData[ 2 ] = "ExpForm24f";
        }

        public string GetString( string data )
        {
            // Linear search by exact string equality; the first match wins, and an unknown code
            // yields an empty string instead of an exception.
            for( int i = 0; i < m_comboCount; i++ )
                if( m_comboData[ i ] == data ) return m_comboStrings[ i ];
            return "";
        }

        public string GetData( string comboString )
        {
            for( int i = 0; i < m_comboCount; i++ )
                if( m_comboStrings[ i ] == comboString ) return m_comboData[ i ];
            return "";
        }

        public override object ConvertTo( ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType )
        {
            Initialize( context );
            if( m_initialized && destinationType == typeof( string ) && value is string )
                return GetString( ( string )value );
            else
                return base.ConvertTo( context, culture, value, destinationType );
        }

        public override object ConvertFrom( ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value )
        {
            Initialize( context );
            if( m_initialized && value is string )
                return GetData( ( string )value );
            else
                return base.ConvertFrom( context, culture, value );
        }

        public override bool GetStandardValuesSupported( ITypeDescriptorContext context )
        {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues( ITypeDescriptorContext context )
        {
            Initialize( context );
            // The standard values are the stored codes, not the display texts; these codes go
            // through ConvertTo to be shown.
            return new TypeConverter.StandardValuesCollection( m_comboData );
        }

        public override bool GetStandardValuesExclusive( ITypeDescriptorContext context )
        {
            // Exclusive, so only the listed codes can be chosen and free text is not offered.
            return true;
        }
    }
}
