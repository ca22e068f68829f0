/*
 * Gives lazy static access to this assembly's string table under the name NP_Satteldach.
 */
using System.Reflection;
using System.Text;
using Dormebex.Resource;
using Dormebex.Interfaces;
using Dormebex.QualeTra.NP_Satteldach.StringTables;

namespace Dormebex.QualeTra.NP_Satteldach.StringTables
{
	public class NP_Satteldach_StringTable
	{
		#region member

		static NemStringTable m_strTable;

		#endregion

		#region source

		public static NemStringTable StringTable
		{
			get
			{
				if (m_strTable == null)
				{
					// The thread language is set only before the first creation; later accesses
					// reuse the cached table in that language.
					NemAll_UtilityLanguage.SetLanguageForThread();
					m_strTable = new NemStringTable(Assembly.GetExecutingAssembly(),
					  "NP_Satteldach");
				}
				return m_strTable;
			}
		}

		public static string GetString(string ID)
		{
			return StringTable.GetString(ID);
		}
		#endregion
	}
}
