/*
 * Exposes settings from NemAll_DataResource20.dll to managed code. Most members bind native
 * exports directly with StdCall. Three wrappers read single values through two private exports.
 * Each wrapper first asks mallpl.IsDormerioStartDone, which queries the host once and then caches
 * the answer. Only inside a running host does the wrapper call the export; otherwise it returns a
 * fixed fallback, so the wrappers also work in processes outside the host. Such processes must
 * call mallpl.InitialiseWithoutDormerio before the first wrapper call, or that first check queries
 * the native library.
 */
using System.Text;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	public class NemAll_DataResource
	{
		/// <summary>
		/// The DLL is loaded on the first call of any import here, not when the class loads, so a
		/// missing library surfaces as DllNotFoundException at that call.
		/// </summary>
		private const string NemAll_DataResource_DLL = "NemAll_DataResource20.dll";

		/// <summary>
		/// These three constants are only used as arguments to the private exports in
		/// GetZollFactor, GetDimensionFactor and GetAngleUnit.
		/// </summary>
		private const int SYS_FELD_ANZAHL_IN_EINER_ZOLLEISZEILE = 103;
		private const int StwEinhFewe = 1;
		private const int StwEinhWink = 153;

		#region private Dynamic Link Libary
		/// <summary>
		/// Private: reached only through the wrappers at the end of the class, after the host
		/// check, so this class never calls them outside the host.
		/// </summary>
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		static private extern int cgieiwc_C_(int nummer);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		static private extern double cgstw_C_(int nummer);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double rrstwg_C_(int index);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void rrstwp_C_(int index, double wert);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int irstwg_C_(int index);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void irstwp_C_(int index, int wert);

		//Betonguete
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double getBetonguete();              // prof.betonguete
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void setBetonguete(double betonguete);

		//Stahlguete
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double getStahlgueteJePosition();     // prof.stahlguete
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double getaktuelleStahlguete();   // reso.stfguete.stahl
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void setStahlgueteJePosition(double stahlguete);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void setaktuelleStahlguete(double stahlguete);

		//Parameter für Stahlprofilkataloge
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int CNEM_CrossSectionCatalogWrapper_GetTabAnzDu();	// Anzahl der Du
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int CNEM_CrossSectionCatalogWrapper_GetTabAnzBst();	// Anzahl der Stahlkataloge
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double CNEM_CrossSectionCatalogWrapper_GetTabDu(int index);	// Du
		/// <summary>
		/// The StringBuilder is marshalled as a writable buffer the size of its Capacity, so the
		/// caller must set the Capacity before the call.
		/// </summary>
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int CNEM_CrossSectionCatalogWrapper_GetTabBst(int index, StringBuilder bstName);	// Stahlkat.Name
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void CNEM_CrossSectionCatalogWrapper_GetCurrentSteelShortName(StringBuilder bstShortName);	// aktuelles Stahlprofil
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void CNEM_CrossSectionCatalogWrapper_Destruct();

		//Parameter für Stahl- und Holzkataloge
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int set_akt_qsreihen(ref int QS_SteelIndex);

		//standardwerte, lesen und setzen, bieten den Zugriff auf NemAll_DataResource20.dll in \NEM\exe\ 
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int iqstwg_C_(int StandardwertsNumber);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void iqstwp_C_(int StandardwertsNumber, int newValue);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double restwg_C_(int StandardwertsNumber);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void restwp_C_(int StandardwertsNumber, double newValue);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int iestwg_C_(int StandardwertsNumber);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void iestwp_C_(int StandardwertsNumber, int newValue);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void getFertText(int StandardwertsNumber, StringBuilder wert, int length);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void putFertText(int StandardwertsNumber, string wert, int length);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int getFertIntValue(int StandardwertsNumber);
		[DllImport(NemAll_DataResource_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void putFertIntValue(int StandardwertsNumber, int newValue);
		#endregion


		/// <summary>
		/// Inside the host this returns the integer setting at index 103; otherwise it returns 16
		/// without touching the DLL, for example after InitialiseWithoutDormerio.
		/// </summary>
		public static int GetZollFactor()
		{
			if (mallpl.IsDormerioStartDone()) return cgieiwc_C_(SYS_FELD_ANZAHL_IN_EINER_ZOLLEISZEILE);

			return 16;
		}


		/// <summary>
		/// Inside the host this reads setting 1 as a double; outside it, it returns 1000.
		/// </summary>
		public static double GetDimensionFactor()
		{
			if (mallpl.IsDormerioStartDone()) return cgstw_C_(StwEinhFewe);
			return 1000;
		}


		/// <summary>
		/// Works like GetDimensionFactor, with setting 153 and a fallback of 1.
		/// </summary>
		public static double GetAngleUnit()
		{
			if (mallpl.IsDormerioStartDone()) return cgstw_C_(StwEinhWink);

			return 1;
		}
	}
}
