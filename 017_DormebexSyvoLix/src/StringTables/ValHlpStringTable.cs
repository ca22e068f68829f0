using System.Reflection;
using Dormebex.Resource;

namespace Dormebex.SyvoLix.StringTables
{
	/// <summary>
	/// Texte der Werte-Dialoge: Referenzpunkt, Verankerungslänge, global setzen und ersetzen.
	/// </summary>
	public class ValHlpStringTable
	{
		private static NemStringTable m_strTable;

		static public NemStringTable ValStrTable
		{
			get
			{
				if( m_strTable == null )
				{
					m_strTable = new NemStringTable( Assembly.GetExecutingAssembly(), "ValHlpStringTable" );
				}
				return m_strTable;
			}
		}
	}
}
