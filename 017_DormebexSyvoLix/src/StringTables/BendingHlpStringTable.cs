using System.Reflection;
using Dormebex.Resource;

namespace Dormebex.SyvoLix.StringTables
{
	/// <summary>
	/// Texte des Biegeform-Dialogs (BendingDefDlg) und der Biegeform-Daten.
	/// </summary>
	public class BendingHlpStringTable
	{
		private static NemStringTable m_strTable;

		static public NemStringTable BendingStrTable
		{
			get
			{
				if( m_strTable == null )
				{
					m_strTable = new NemStringTable( Assembly.GetExecutingAssembly(), "BendingHlpStringTable" );
				}
				return m_strTable;
			}
		}
	}
}
