using System.Reflection;
using System.Resources;

namespace Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_ErrorStr
{
	/// <summary>
	/// Error texts of the property pages (validation and formula input), from the embedded table
	/// Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_ErrorStr.ErrorString.resources.
	/// </summary>
	public class ErrorString
	{
		private static ResourceManager m_rm = new ResourceManager(
			"Dormebex.UserControl.ElsatraPropertyPage.ElsatraPG_ErrorStr.ErrorString", Assembly.GetExecutingAssembly());

		/// <summary>
		/// The text for key, or the key itself when the table lacks it.
		/// </summary>
		public static string GetString(string key)
		{
			string text = m_rm.GetString(key);
			if (text == null)
				text = key;
			return text;
		}
	}
}
