using System;
using System.Text;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using System.Security;


namespace Dormebex.Interfaces
{
	/// <summary>
	/// Interface zu NemAll_Reg
	/// </summary>
	public class NemAll_Reg
	{
		/// <summary>
		/// The version suffix in the file name has to match the installed native library.
		/// </summary>
		private const string NemAll_REG_DLL = "NemAll_Reg10.dll";

		#region private Dynamic Link Libary
		[DllImport(NemAll_REG_DLL, CallingConvention = CallingConvention.StdCall)]
		private static extern bool DOTNET_GetResRegBaseStr(StringBuilder regBaseStr);
		[DllImport(NemAll_REG_DLL, CallingConvention = CallingConvention.StdCall)]
		private static extern bool DOTNET_GetDormerioFolderByTag(string searchedFolderTag, StringBuilder dormerioFolderByTag);
		#endregion


		/// <summary>
		/// Liest den JIP/RBS-Pfad aus der Windows-Registry, wo alle Zuordnungs-.ini
		/// hinterlegt sind (BS_00000000.ini)
		/// </summary>
		/// <returns>der Dateipfad</returns>
		public static string NSYST_GetResRegBaseStr()
		{
			// The native side writes into this buffer. The capacity set on the next line is the
			// room the marshaller provides, so a longer result cannot fit.
			StringBuilder regBaseStr = new StringBuilder();
			regBaseStr.Capacity = 255;
			if (DOTNET_GetResRegBaseStr(regBaseStr))
			{
				return regBaseStr.ToString();
			}
			// On failure an empty string is returned, never null, so callers can test for an empty
			// string.
			return "";
		}
		

		/// <summary>
		/// Liest den Dormerio-Pfad, welcher mit dem gleichzeitig zu übergebenden Tag
		/// sein muss, aus der Windows-Registry, wo alle alternierbaren Dormerio-Pfade
		/// hinterlegt sind, und liefert den Dateipfad.
		/// Sollte kein entsprechender Pfad gefunden werden, so bleibt die
		/// zurückzuliefernde Variable dormerioFolderByTag ein Leerstring.
		/// Um den letzten, alternierten Dormerio-Pfad abzufragen, muss als searchedFolderTag
		/// ein Leerstring übergeben werden
		/// WICHTIG: Diese Methode muss bei WPF-C#-ModelessDialogen explizit
		/// auf dem aufrufenden Thread ausgeführt werden (dieser Thread muss dazu
		/// die aktuelle Sprache per ll_set_language setzen!), da der Dormerio-Kern (C++)
		/// ohne Sprache hier vstl-Exceptions liefert!
		/// </summary>
		/// <returns>der Dateipfad des alternierten Dormerio-Ordners</returns>
		public static string NSYST_GetDormerioFolderByTag(string searchedFolderTag)
		{
			// Same 255-character buffer contract as NSYST_GetResRegBaseStr.
			StringBuilder dormerioFolderByTag = new StringBuilder();
			dormerioFolderByTag.Capacity = 255;
			// An empty searchedFolderTag asks for the last alternated folder. See the summary for
			// the thread and language precondition.
			if (DOTNET_GetDormerioFolderByTag(searchedFolderTag, dormerioFolderByTag))
			{
				return dormerioFolderByTag.ToString();
			}
			// Failure and "not found" give the same empty result.
			return String.Empty;
		}
	}
}
