/*
 * Enum-string converter for EckTyp that pairs Biegerolle and Schlaufe with localized texts read
 * from the NP_FFBew2000StringTable resource through a static, shared string table.
 */
using System.Text;
using Dormebex.TypeConverters;

namespace Dormebex.SyvoLix.Converters
{
    public class Converter_EckTyp : Converter_EnumString
    {
        private static Dormebex.Resource.NemStringTable m_strTable = new Dormebex.Resource.NemStringTable(System.Reflection.Assembly.GetExecutingAssembly(), "NP_FFBew2000StringTable");
        public Converter_EckTyp()
            : base(typeof(Dormebex.NP_FFBew2000.EckTyp))
        {
            addPair(Dormebex.NP_FFBew2000.EckTyp.Biegerolle, m_strTable.GetString("IDS_BIEGEROLLE"));
            addPair(Dormebex.NP_FFBew2000.EckTyp.Schlaufe, m_strTable.GetString("IDS_SCHLAUFE"));
        }
    }

}
