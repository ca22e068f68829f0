/*
 * Provides one lazily created string table built from this assembly's "NPMasslinieStringTable"
 * resource. The first access calls SetLanguageForThread and then creates the table. Later accesses
 * return the same instance without making that call again.
 */
using System.Reflection;
using Dormebex.Resource;
using Dormebex.Interfaces;
using ElsatraStringTable = Dormebex.Resource.NemStringTable;
using ElsatraAll_UtilityLanguage = Dormebex.Interfaces.NemAll_UtilityLanguage;

namespace Dormebex.Masslinie.StringTables
{
    public class MasslinieStringTbl
    {
		private static ElsatraStringTable m_strTable	= null;

		public static ElsatraStringTable Masslinie_StrTable
		{
			get
			{
				if (m_strTable == null)
				{
					ElsatraAll_UtilityLanguage.SetLanguageForThread();
					m_strTable = new ElsatraStringTable(Assembly.GetExecutingAssembly(), "NPMasslinieStringTable");
				}
				
				return m_strTable;
			}
		}
    }
}
