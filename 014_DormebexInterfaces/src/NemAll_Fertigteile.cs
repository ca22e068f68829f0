/*
 * Declares bindings to the exports of NemAll_Fertigteile10.dll. Most of them are public and are
 * called directly by other code. Two are private and are reached only through the wrappers
 * GetBetonGueteNachNorm and Get_ActualLayerName. Both wrappers check mallpl.IsDormerioStartDone
 * first and answer with a fixed default outside the host, so there they never load the DLL. Apart
 * from the library name constant, the class holds no state.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
	/// <summary>
	/// Interface zu NemAll_Fertigteile
	/// </summary>
	public class NemAll_Fertigteile
	{
		private const string NemAll_Fertigteile_DLL = "NemAll_Fertigteile10.dll";

		#region private Dynamic Link Libary

		/// <summary>
		/// A bool return without MarshalAs is marshalled as a four-byte Win32 BOOL, so any nonzero
		/// result counts as true; this holds for every bool import in this class.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataWallPanelElementTypeCat(int iBftTyp, int iNmFtTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataWandBewehrungstyp(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataBetonguete(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataStahlguete(int iBftTyp);

		/// <summary>
		/// ushort carries a 16-bit unsigned value, so a managed int must be cast and fit in 0 to
		/// 65535.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataDurchmesser(int iBftTyp, ushort iEisenArt);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataStahlprofil(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataFugenProfil(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataOberflaeche(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataStatusVerwaltung(int iBftTyp);

		/// <summary>
		/// locking is passed by address and written by the export; ref requires the caller to
		/// assign it before the call.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool Get_StatusLocking(uint iEntry, ref int locking);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataGittertraeger(int iBftTyp);

		/// <summary>
		/// Unlike the other loaders, this one returns an int rather than a bool.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int LoadComboDataEinbauteile(int iNrTb);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool FreeComboData();

		/// <summary>
		/// Gibt die Anzahl der ComboEintraege zurueck.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int GetComboEntries();

		/// <summary>
		/// Gives the width of the combo box we need
		/// in char not in pixel
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int GetComboWidth();

		/// <summary>
		/// Holt einen Beschreibungstext aus den Speicher.
		/// Nach dem Aufruf von GetComboEntries muessen
		/// alle ComboEntries einmalig vollstaendig durchlaufen werden.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern uint Get_ComboEntrie(int iComboEntries, StringBuilder pcComboEntries);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern int Get_StahlprofilPolyEntries(uint iEntry);

		/// <summary>
		/// The coordinates come back through the two ref ints, so the caller passes variables and
		/// reads them after the call.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool Get_StahlprofilPolyKoor(uint iEntry, int ikoor, ref int x, ref int y);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool Get_StahlprofilPolyRefIndex(uint iEntry, ref int sp, ref int ep);

		/// <summary>
		/// IntPtr passes a raw pointer; the memory behind it belongs to the caller and must stay
		/// valid for the call.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void LiefSymbol_SichtbarkeitSchalten_2(IntPtr ptrArrayData, int bSichtbar);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void LiefSymbol_SichtbarkeitSchalten_3(int bSichtbar);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void External_Modal_Start();

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void External_Modal_Ende();

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataWerk(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern bool LoadComboDataFeuerwiderstandsklasse(int iBftTyp);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern double Get_Stahlfestigkeit(uint iEntry);

		/// <summary>
		/// Only called by GetBetonGueteNachNorm, which turns the uint norm into
		/// REINFORCEMENT_STANDARD.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		private static extern double GetBetonGuete(uint iKatIndex, out uint norm);

		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		public static extern void GetProdFileNameNET(StringBuilder strFileName);

		/// <summary>
		/// These four imports bind by an explicit underscore-prefixed EntryPoint and leave
		/// CallingConvention at its default, Winapi, which is StdCall on Windows.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, EntryPoint = "_GetStringList")]
		public static extern void GetStringList(int nr, StringBuilder strName);

		[DllImport(NemAll_Fertigteile_DLL, EntryPoint = "_CreateList")]
		public static extern int CreateList();

		[DllImport(NemAll_Fertigteile_DLL, EntryPoint = "_getGDIBitmap")]
		public static extern IntPtr GetGDIBitmap(int nr);

		[DllImport(NemAll_Fertigteile_DLL, EntryPoint = "_getBitmapSize")]
		public static extern int GetBitmapSize();

		/// <summary>
		/// Only called by Get_ActualLayerName, which supplies a 255-character buffer.
		/// </summary>
		[DllImport(NemAll_Fertigteile_DLL, CallingConvention = CallingConvention.StdCall)]
		private static extern void GetStoredLayerName(StringBuilder layerName);

		#endregion


		/// <summary>
		/// Holt Nummer der Norm und Festigkeit z.b.: 1 und 12.0140826 Betonstahlguete B500B
		/// </summary>
		public static double GetBetonGueteNachNorm(uint iKatIndex, out REINFORCEMENT_STANDARD norm)
		{
			// An out parameter must be assigned on every path, so both branches set norm; outside
			// the host the result is strength 0 with RESO_NORM_KEINE.
			if (mallpl.IsDormerioStartDone())
			{
				uint normNumber = 0;

				double dColorValue = GetBetonGuete(iKatIndex, out normNumber);

				// This is a plain cast with no range check, so a number that no enum member names
				// still becomes a REINFORCEMENT_STANDARD value.
				norm = (REINFORCEMENT_STANDARD)normNumber;

				return dColorValue;
			}
			norm = REINFORCEMENT_STANDARD.RESO_NORM_KEINE;
			return 0;
		}


		/// <summary>
		/// Returns the stored layer name inside the host, or an empty string outside it.
		/// </summary>
		public static string Get_ActualLayerName()
		{
			string layerName = string.Empty;

			if (mallpl.IsDormerioStartDone())
			{
				StringBuilder word = new StringBuilder();
				// The StringBuilder is marshalled as a buffer of its Capacity, here 255
				// characters, for the export to fill; ToString reads the text up to its
				// terminating null.
				word.Capacity = 255;
				GetStoredLayerName(word);
				layerName = word.ToString();
			}

			return layerName;
		}
	}
}
