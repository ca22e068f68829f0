/*
 * Keeps one NemStringTable per process, built from the executing assembly's
 * "NemNet_Fertigteile_EraStringTable" resource on the first read of EraStrTable and reused
 * afterwards.
 */
using System.Reflection;
using Dormebex.Resource;

namespace Dormebex.FertigteileGUI.StringTables
{
    public class EraHlpStringTable
    {
        private static NemStringTable m_strTable = null;
        public static NemStringTable EraStrTable
        {
            get
            {
                if (m_strTable == null)
                    m_strTable = new NemStringTable (System.Reflection.Assembly.GetExecutingAssembly(), "NemNet_Fertigteile_EraStringTable");
				return m_strTable;
			}
		}
        /// <summary>
        /// Instances carry no state, and all access goes through the static property.
        /// </summary>
        public EraHlpStringTable()
        {
        }
    }
}
