/*
 * Lazily creates, on first access, one string table shared across the program, built from the
 * executing assembly's "DordaVik_StrTable" resource.
 */
using System.Reflection;
using Dormebex.Resource;

namespace Dormebex.DordaVik.StringTables
{
	public class HelpStringTbl
	{
		private static NemStringTable m_strTable;

		static public NemStringTable DordaVik_StrTable
		{
			get
			{
				if( m_strTable == null )
				{
					m_strTable = new NemStringTable( Assembly.GetExecutingAssembly(), "DordaVik_StrTable" );
				}
				return m_strTable;
			}
		}
	}
}
