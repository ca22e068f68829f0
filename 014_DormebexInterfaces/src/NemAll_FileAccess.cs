using System;
using System.Text;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Interface zu NemAll_FileAccess
	/// </summary>
	public class NemAll_FileAccess
	{
		/// <summary>
		/// The FileAccess library carries a different version suffix from the other wrappers.
		/// </summary>
		private const string NemAll_FileAccess_DLL = "NemAll_FileAccess20.dll";

		#region private Enum

		/// <summary>
		/// Dateipfadvariablen für NemAll_FileAccess
		/// </summary>
		private enum System_Pfade_in_FILIB
		{
			/// <summary>
			/// These values go to lfinig as a raw int, so each number must match the native path
			/// index and must not be renumbered.
			/// </summary>
			CWD_PATH_NR = 0, /* aktuelle Datei-Pfade                  */
			TBP_PATH_NR = 1, /*  f\81r Tabellen-Files in tbp         */
			SYM_PATH_NR = 2, /*  f\81r Spaltentabellen Symbole       */
			MAK_PATH_NR = 3, /*  f\81r Makro-Files                   */
			COD_PATH_NR = 4, /*  f\81r Code-File (NEM_CODE)          */
			KAT_PATH_NR = 5, /*  f\81r Objekt-Katalog-Bilder         */
			RDM_PATH_NR = 6, /*  f\81r Redaktionssymbole             */
			PLR_PATH_NR = 7, /*  f\81r Variable Kreuzschraffuren     */
			USR_PATH_NR = 8, /*  f\81r Benutzerstatistik             */
			STR_PATH_NR = 9, /*  f\81r Stammdaten                    */
			ZTG_PATH_NR = 10, /* f\81r Zeiteinstellungen Global      */
			MUS_PATH_NR = 11, /*  f\81r Mu\9fer des Strukturteils      */
			ZTS_PATH_NR = 12, /*  f\81r Zeiteinstellungen Struktur     */
			VTB_PATH_NR = 13, /*  f\81r Verbindungsst\81cke            */
			FEM_PATH_NR = 14, /*  f\81r Feininfo                       */
			TAB_PATH_NR = 15, /*  f\81r Standard-Tabellenmakros        */
			ASC_PATH_NR = 16, /*  f\81r Symbole des ASC-Einlesens      */
			SCH_PATH_NR = 17, /*  f\81r Redaktionssymbole              */
			INT_PATH_NR = 18, /*  f\81r interne Dateien (ilib.cpp)     */
			EXT_PATH_NR = 19, /*  f\81r externe Dateien (ilib.cpp)     */
			ETC_PATH_NR = 20, /*  f\81r Dateien in LNS                 */
			TRG_PATH_NR = 21, /*  f\81r interne Flaechentraeger        */
			LAY_PATH_NR = 22, /*  f\81r Layout Dateien                 */
			NET_PATH_NR = 23, /*  f\81r NETWORK-Variable               */
			EXS_PATH_NR = 24, /*  f\81r System UNC-Pfad                */
			LST_PATH_NR = 25, /*  f\81r Systemlistendateien (bst)      */
			INF_PATH_NR = 26, /*  f\81r informations (inf)             */
			HLP_PATH_NR = 27, /*  f\81r Hilfedateien (hlp)             */
			SAM_PATH_NR = 28, /*  f\81r Sample Musterfiles (sam)       */
			TMP_PATH_NR = 29, /*  f\81r Temporaere Dateien (tmp)       */
			STD_PATH_NR = 30, /*  f\81r Standarddateien (Std)          */
			PRJ_PATH_NR = 31, /*  f\81r Projektdateien (Prj)           */
			OUT_PATH_NR = 32, /*  f\81r OUT-Verzeichnis (Std\out)       */
			BIN_PATH_NR = 33, /*  f\81r BIN-Verzeichnis (Std\bin)       */
			DWA_PATH_NR = 34, /* f\81r DWA Pdf-Dateien                 */
		};

		#endregion


		#region private Dynamic Link Libary
		/// <summary>
		/// PathNr and Pathlen are passed by reference. Pathlen comes back as the number of valid
		/// characters in strpath.
		/// </summary>
		[DllImport(NemAll_FileAccess_DLL, CallingConvention = CallingConvention.StdCall)]
		private static extern void lfinig(ref int PathNr, StringBuilder strpath, ref int Pathlen);
		#endregion


		#region Öffentlich
		/// <summary>
		/// Ermittelt USR-Pfad
		/// </summary>
		/// <returns>USR-Pfad</returns>
		public static string GetUSRPath()
		{
			// Outside the host all public getters answer from the installation's registry (see GetPath).
			return GetPath(NemAll_FileAccess.System_Pfade_in_FILIB.USR_PATH_NR);
		}


		/// <summary>
		/// Ermittelt ETC-Pfad
		/// </summary>
		/// <returns>ETC-Pfad</returns>
		public static string GetETCPath()
		{
			return GetPath(NemAll_FileAccess.System_Pfade_in_FILIB.ETC_PATH_NR);
		}


		/// <summary>
		/// Ermittelt PRJ-Pfad
		/// </summary>
		/// <returns>PRJ-Pfad</returns>
		public static string GetPRJPath()
		{
			return GetPath(NemAll_FileAccess.System_Pfade_in_FILIB.PRJ_PATH_NR);
		}


		/// <summary>
		/// Ermittelt TBP-Pfad
		/// </summary>
		/// <returns>TBP-Pfad</returns>
		public static string GetTBPPath()
		{
			return GetPath(NemAll_FileAccess.System_Pfade_in_FILIB.TBP_PATH_NR);
		}


		/// <summary>
		/// Ermittelt STD-Pfad
		/// </summary>
		/// <returns>STD-Pfad</returns>
		public static string GetSTDPath()
		{
			return GetPath(NemAll_FileAccess.System_Pfade_in_FILIB.STD_PATH_NR);
		}
		#endregion

		
		#region Private
		/// <summary>
		/// Holt Pfad aus der dll
		/// </summary>
		/// <param name="pathnr">Enum System_Pfade_in_FILIB.###_PATH_NR</param>
		/// <returns>Pfad</returns>
		private static string GetPath(NemAll_FileAccess.System_Pfade_in_FILIB pathnr)
		{
			if (mallpl.IsDormerioStartDone())
			{
				// den kompletten Pfad wird aus einer Dormerio Variablen geholt,  z.B. "USR"
				StringBuilder value = new StringBuilder();
				// Copied into a local because the native signature takes the index by reference.
				int system_pfade_in_filib = (int)pathnr;
				// Starts at zero. If the native call leaves it unchanged, the path is empty.
				int pad_laenge = 0;
				value.Capacity = 255;
				// The buffer is 255 characters. The reported length decides how much of it is
				// read.
				lfinig(ref system_pfade_in_filib, value, ref pad_laenge);
				// The length comes from Pathlen and not from a terminator, so ToString throws if
				// the reported length exceeds the buffer contents.
				string pfad = value.ToString(0, pad_laenge);

				//...und den Dateinamen herausschneiden
				int pos = pfad.LastIndexOf('\\');

				if (pos != -1)
				{
					// The trailing backslash is kept so callers can append a file name directly.
					pfad = pfad.Remove(pos + 1, pfad.Length - pos - 1);
				}

				return pfad;
			}

			// Outside the host the folders of its installation are taken from the registry that its
			// installer writes (DataDrive, DataPath), e.g. <DataPath>\USR\; without it they are "".
			using (Microsoft.Win32.RegistryKey installRoot = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\\Dormebex\\Dormerio\\2008.0\\InstallRoot"))
			{
				if (installRoot == null)
				{
					return "";
				}
				string name = pathnr.ToString();
				return installRoot.GetValue("DataDrive", "") + "" + installRoot.GetValue("DataPath", "") + "\\" + name.Substring(0, name.IndexOf("_PATH_NR")) + "\\";
			}
		}
		#endregion
	}
}
