/*
 * Loads the NPModeliererStringTable resources of this assembly once and serves localized strings
 * from them.
 */
using System.Reflection;
using Dormebex.Interfaces;
using Dormebex.Resource;

namespace Dormebex.Modelierer.StringTables
{
    #region class ModeliererStringTbl

    public class ModeliererStringTbl
    {
        private static NemStringTable m_strTable = null;

        public static NemStringTable Modelierer_StrTable
        {
            get
            {
                if (m_strTable == null)
                {
                    // The thread language is set only on the first access, before the table is
                    // built. Later calls return the cached table.
                    NemAll_UtilityLanguage.SetLanguageForThread();
                    m_strTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NPModeliererStringTable");
                }
                return m_strTable;
            }
        }
        public static string GetString(string ID)
        {
            return Modelierer_StrTable.GetString(ID);
        }

    }
    #endregion
}
