/*
 * Builds the string table lazily on the first read of KoFeRaster_StrTable, setting the thread
 * language just before. Every later GetString lookup reuses that same instance.
 */
using Dormebex.Interfaces;
using Dormebex.Resource;
using System.Reflection;

namespace Dormebex.KoFeRaster.StringTables
{
	public class KoFeRasterStringTbl
	{
		#region Variables
		private static NemStringTable m_strTable = null;
		#endregion

		#region Properties
		public static NemStringTable KoFeRaster_StrTable
		{
			get
			{
				if (m_strTable == null)
				{
					NemAll_UtilityLanguage.SetLanguageForThread();
					m_strTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NP_KoFeRaster_StringTable");
				}

				return m_strTable;
			}
		}
		#endregion

		#region StringTable
		public static string GetString(string ID)
		{
			return KoFeRaster_StrTable.GetString(ID);
		}
		#endregion
	}
}
