using Dormebex.Resource;
using Dormebex.Exceptions;
using Dormebex.Interfaces;
using System.Reflection;

namespace Dormebex.QualeTraDlg.StringTables
{
	/// <summary>
	/// Zusammenfassung für HelpStringTbl.
	/// </summary>
	public class RVerlegung_HelpStringTbl
	{
		#region Member
		//Ein Objekt, das die Stringtabelle darstellt
		private static NemStringTable m_strTable = null;
		#endregion

		/// <summary>
		/// Created on first access and then shared for the process. The thread language is set
		/// before loading, so the table uses the language of whichever thread reads it first.
		/// </summary>
		public static NemStringTable RVerlegung_StrTable// zum lesen der Stringtabelle
		{
			get
			{
				if(m_strTable == null)
				{
					// set the language, that stay for all picture locking function
					Interfaces.NemAll_UtilityLanguage.SetLanguageForThread();
					//Objekt wird mit einer Resource initialisert
					m_strTable = new NemStringTable(Assembly.GetExecutingAssembly(), "NP_RVerlegung_StringTable");
				}
				return m_strTable;
			}
		}
	}
}
