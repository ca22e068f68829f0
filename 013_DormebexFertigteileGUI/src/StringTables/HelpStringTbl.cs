/*
 * Keeps one NemStringTable built lazily from the "IxsaVexStringTable" resource; the first enum
 * converter constructed above creates it.
 */
using System.Reflection;
using Dormebex.Resource;

namespace Dormebex.FertigteileGUI.StringTables
{
    public class HelpStringTbl
    {
        private static NemStringTable m_strTable = null;
        public static NemStringTable IxsaVex_StrTable
        {
            get
            {
                // Later reads find the table already set and return the same instance.
                if (m_strTable == null)
                    m_strTable = new NemStringTable (System.Reflection.Assembly.GetExecutingAssembly(), "IxsaVexStringTable");
				return m_strTable;
			}
		}
        public HelpStringTbl()
        {
        }
    }
}
