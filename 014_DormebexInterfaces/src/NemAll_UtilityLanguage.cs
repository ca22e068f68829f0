using System.Resources;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Interface zu NemAll_UtilityLanguage
	/// </summary>
	public class NemAll_UtilityLanguage
	{
		/// <summary>
		/// The native library is resolved by file name through the normal DLL search path, so it
		/// has to be reachable from the host process.
		/// </summary>
		private const string NemAll_UtilityLanguage_DLL = "NemAll_UtilityLanguage10.dll";

		#region Dynamic Link Libary

		/// <summary>
		/// Ermittelt die eingestellte Sprache.
		/// </summary>
		/// <returns>Sprache:
		///  0 : SPRACHE_Und        : nicht definiert </br>
		///  1 : SPRACHE_Deu        : deutsch         </br>
		///  2 : SPRACHE_Eng        : english         </br>
		///  3 : SPRACHE_Ita        : italienisch     </br>
		///  4 : SPRACHE_Fra        : franzoesisch    </br>
		///  5 : SPRACHE_Spa        : spanisch        </br>
		///  6 : SPRACHE_Hol        : holl&auml;ndisch      </br>
		///  7 : SPRACHE_Ung        : ungarisch       </br>
		///  8 : SPRACHE_Tch        : tschechisch     </br>
		///  9 : SPRACHE_Slk        : slovakisch      </br>
		/// 10 : SPRACHE_Rus        : russisch        </br>
		/// 11 : SPRACHE_Rum        : rumanisch       </br>
		/// 12 : SPRACHE_Pol        : polnisch        </br>
		/// 13 : SPRACHE_Dan        : d&auml;nisch          </br>
		/// 14 : SPRACHE_Trk        : t&uuml;rkisch         </br>
		/// 15 : SPRACHE_Bul        : bulgarisch, // PLanung.h
		/// 16 : SPRACHE_Hrv        : kroatisch
		/// 17 : SPRACHE_Grc        : griechisch
		/// 18 : SPRACHE_Ser        : serbisch
		/// 19 : SPRACHE_Mak        : makedonisch
		/// 20 : SPRACHE_Prt        : portugiesisch
		/// 21 : SPRACHE_Ltu        : lit&auml;uisch
		/// 22 : SPRACHE_Lva        : lettisch
		/// 23 : SPRACHE_Est        : estnisch
		/// 24 : SPRACHE_Ukr        : ukrainish
		/// 25 : SPRACHE_Slv        : slovenian
		/// 26 : SPRACHE_Swe        : schwedisch
		/// 27 : SPRACHE_Fin        : finnisch
		/// 28 : SPRACHE_Nor        : norwegisch
		/// ...     TMP_SIZE        :
		/// 99 : SPRACHE_Err        : nicht ermittelbar (zb. Deu)</returns>
		[DllImport(NemAll_UtilityLanguage_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int ll_get_language();

		#endregion
		

		/// <summary>
		/// Sets specific language information for the current thread.
		/// </summary>
		/// <returns>Bool: Success of operation</returns>
		public static bool SetLanguageForThread()
		{
			// Only the UI culture is changed, so resource lookup follows the host language while
			// number and date formatting keep the thread's current culture.
			string strLanguage = GetLanguageShortExtension();	
			// CultureInfo throws CultureNotFoundException if the code is unknown. Every value
			// GetLanguageShortExtension can return is a two-letter neutral culture name.
			System.Threading.Thread.CurrentThread.CurrentUICulture = new System.Globalization.CultureInfo(strLanguage);
			// Always true. Any failure surfaces as an exception instead of a false result.
			return true;
		}
		

		/// <summary>
		/// Ermittelt die eingestellte Sprache.
		/// </summary>
		/// <returns>Sprache:
		///  Bsp. 'de'</returns>
		public static string GetLanguageShortExtension()
		{
			// This default is returned when the host is not running and for any code the switch
			// does not list, including 14, 99 and values above 28.
			string LanCode = "de";

			// ll_get_language is only queried inside a running host. Outside it, the default is
			// returned without touching the native library.
			if (mallpl.IsDormerioStartDone())
			{
				// The case numbers here set the returned code. Keep them in step with the switch
				// in GetLanguageExtension, which uses the same numbers.
				switch (ll_get_language())
				{
					case  0: LanCode = "de"; break;
					case  1: LanCode = "en"; break;
					case  2: LanCode = "it"; break;
					case  3: LanCode = "fr"; break;
					case  4: LanCode = "es"; break;
					case  5: LanCode = "nl"; break;
					case  6: LanCode = "hu"; break;
					case  7: LanCode = "cs"; break;
					case  8: LanCode = "sk"; break;
					case  9: LanCode = "ru"; break;
					case 10: LanCode = "ro"; break;
					case 11: LanCode = "pl"; break;
					case 12: LanCode = "da"; break;
					case 13: LanCode = "tr"; break;
					case 15: LanCode = "bg"; break;
					case 16: LanCode = "hr"; break;
					case 17: LanCode = "el"; break;
					case 18: LanCode = "sr"; break;
					case 19: LanCode = "mk"; break;
					case 20: LanCode = "pt"; break;
					case 21: LanCode = "lt"; break;
					case 22: LanCode = "lv"; break;
					case 23: LanCode = "et"; break;
					case 24: LanCode = "uk"; break;
					case 25: LanCode = "sl"; break;
					case 26: LanCode = "sv"; break;
					case 27: LanCode = "fi"; break;
					case 28: LanCode = "no"; break;
				}
			}

			// Never null or empty. The result is always a two-letter code.
			return LanCode;
		}




		/// <summary>
		/// Ermittelt die eingestellte Sprache.
		/// </summary>
		/// <returns>Sprache:
		///  Bsp. 'DEU'</returns>
		public static string GetLanguageExtension()
		{
			// The default "DEU" also covers a host that is not running and any code not listed
			// below.
			string LanCode = "DEU";

			// Same guard and same case numbers as GetLanguageShortExtension. Only the returned
			// three-letter codes differ.
			if (mallpl.IsDormerioStartDone())
			{
				switch (ll_get_language())
				{
					case  0: LanCode = "DEU"; break;
					case  1: LanCode = "ENG"; break;
					case  2: LanCode = "ITA"; break;
					case  3: LanCode = "FRA"; break;
					case  4: LanCode = "SPA"; break;
					case  5: LanCode = "HOL"; break;
					case  6: LanCode = "UNG"; break;
					case  7: LanCode = "TCH"; break;
					case  8: LanCode = "SLK"; break;
					case  9: LanCode = "RUS"; break;
					case 10: LanCode = "RUM"; break;
					case 11: LanCode = "POL"; break;
					case 12: LanCode = "DAN"; break;
					case 13: LanCode = "TRK"; break;
					case 15: LanCode = "BUL"; break;
					case 16: LanCode = "HRV"; break;
					case 17: LanCode = "GRC"; break;
					case 18: LanCode = "SER"; break;
					case 19: LanCode = "MAK"; break;
					case 20: LanCode = "PRT"; break;
					case 21: LanCode = "LTU"; break;
					case 22: LanCode = "LVA"; break;
					case 23: LanCode = "EST"; break;
					case 24: LanCode = "UKR"; break;
					case 25: LanCode = "SVN"; break;
					case 26: LanCode = "SWE"; break;
					case 27: LanCode = "FIN"; break;
					case 28: LanCode = "NOR"; break;
				}
			}

			return LanCode;
		}

		/// <summary>
		/// Die Währung der Preise (Euro).
		/// </summary>
		public string getCurrency()
		{
			return "EUR";
		}

		/// <summary>
		/// Ein Betrag mit zwei Nachkommastellen und der Währung, z.B. "1.234,50 EUR".
		/// </summary>
		public string getCurrency(double betrag)
		{
			return betrag.ToString("N2") + " " + getCurrency();
		}
	}
}
