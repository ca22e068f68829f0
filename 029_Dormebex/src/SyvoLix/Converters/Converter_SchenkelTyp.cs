/*
 * Enum-string converter for SchenkelTyp that pairs five members with localized texts from a
 * static, shared NP_FFBew2000StringTable. Standard, Aufbiegung, Kroepfung, Ausrundung and Bogen
 * each get one resource string.
 */
using System.Text;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.Converters
{
    public class Converter_SchenkelTyp : Converter_EnumString
    {
        private static Dormebex.Resource.NemStringTable m_strTable = new Dormebex.Resource.NemStringTable( System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable" );
        public Converter_SchenkelTyp() : base( typeof( Dormebex.NP_FFBew2000.SchenkelTyp ) )
        {
            addPair( Dormebex.NP_FFBew2000.SchenkelTyp.Standard,    m_strTable.GetString( "IDS_STANDARD" ) );
            addPair( Dormebex.NP_FFBew2000.SchenkelTyp.Aufbiegung,  m_strTable.GetString( "IDS_AUFBIEGUNG" ) );
            // Kroepfung is shown with the text stored under IDS_ABBIEGUNG, not a key named after
            // the member.
            addPair( Dormebex.NP_FFBew2000.SchenkelTyp.Kroepfung,   m_strTable.GetString( "IDS_ABBIEGUNG" ) );
            addPair( Dormebex.NP_FFBew2000.SchenkelTyp.Ausrundung,  m_strTable.GetString( "IDS_AUSRUNDUNG" ) );
            addPair( Dormebex.NP_FFBew2000.SchenkelTyp.Bogen,       m_strTable.GetString( "IDS_BOGEN" ) );
        }
    }
}
