/*
 * Holds a static table of 40 masonry sorts, each keyed by NA_FP_Material_MwSorte_Enum with a
 * display text from CommonDataStrTable. It also holds seven integer arrays, one per masonry kind
 * (NA_FP_Material_MwArt_Enum). GetIndexList maps a kind to its array. The instance constructor
 * assigns all static fields, so both getters return null until an instance exists, and each new
 * instance replaces them.
 */
using System.Collections;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte {
	public class NA_FP_Material_MwSorte_List {
		// Liste der definierten Sorten
		private static Hashtable		m_list;				// enthaelt Liste der Sorten
		/// <summary>
		/// Unlike the arrays in the sibling classes, no value appears in two of these arrays. They
		/// cover 1-9, 20-23, 30-31, 35-37, 38-41, 50-52, and 60-77 plus 210-211.
		/// </summary>
		private static int[]			list_art1;
		private static int[]			list_art2;
		private static int[]			list_art3;
		private static int[]			list_art4;
		private static int[]			list_art5;
		private static int[]			list_art6;
		private static int[]			list_art7;

		public NA_FP_Material_MwSorte_List() {
			// list_art1 jumps from 3 to 8, leaving out 4 to 7.
			list_art1			= new int[] {1, 2, 3, 8, 9};
			list_art2			= new int[] {20, 21, 22, 23};
			list_art3			= new int[] {30, 31};
			list_art4			= new int[] {35, 36, 37};
			list_art5			= new int[] {38, 39, 40, 41};
			list_art6			= new int[] {50, 51, 52};
			// The longest array, with 19 values: 60 to 77 without 67, then 210 and 211.
			list_art7			= new int[] {60, 61, 62, 63, 64, 65, 66, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 210, 211};
			m_list = new Hashtable();
			// 40 entries, each key once. Hashtable.Add throws on a repeated key, and enumerating
			// the table does not follow this order.
			m_list.Add(NA_FP_Material_MwSorte_Enum.MZ,					CommonDataStrTable.GetString("MZ"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HLZ,				CommonDataStrTable.GetString("HLZ"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HLZ_L,				CommonDataStrTable.GetString("HLZ_L"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.LLz,					CommonDataStrTable.GetString("LLz"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.LLp,					CommonDataStrTable.GetString("LLp"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.KS,					CommonDataStrTable.GetString("KS"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.KSL,					CommonDataStrTable.GetString("KSL"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.KS_Bl,				CommonDataStrTable.GetString("KS_Bl"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.KS_Hbl,				CommonDataStrTable.GetString("KS_Hbl"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.PB,					CommonDataStrTable.GetString("PB"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.PP,					CommonDataStrTable.GetString("PP"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Hbl,					CommonDataStrTable.GetString("Hbl"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.V,					CommonDataStrTable.GetString("V"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Vbl,					CommonDataStrTable.GetString("Vbl"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Hbn,					CommonDataStrTable.GetString("Hbn"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Vbn,					CommonDataStrTable.GetString("Vbn"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Vn,					CommonDataStrTable.GetString("Vn"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Tbn,					CommonDataStrTable.GetString("Tbn"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HSV,					CommonDataStrTable.GetString("HSV"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HSL,					CommonDataStrTable.GetString("HSL"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HSHbl,				CommonDataStrTable.GetString("HSHbl"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Plan_T12,			CommonDataStrTable.GetString("Plan_T12"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Plan_T14,			CommonDataStrTable.GetString("Plan_T14"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Plan_T16,			CommonDataStrTable.GetString("Plan_T16"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Plan_T16EB,			CommonDataStrTable.GetString("Plan_T16EB"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Plan_T,				CommonDataStrTable.GetString("Plan_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.ZWP_Plan_T,			CommonDataStrTable.GetString("ZWP_Plan_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Keller_Plan_T,		CommonDataStrTable.GetString("Keller_Plan_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Block_T12,			CommonDataStrTable.GetString("Block_T12"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Block_T14,			CommonDataStrTable.GetString("Block_T14"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Block_T16,			CommonDataStrTable.GetString("Block_T16"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Block_T16EB,			CommonDataStrTable.GetString("Block_T16EB"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Block_T,				CommonDataStrTable.GetString("Block_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Block_TE,			CommonDataStrTable.GetString("Block_TE"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.ZWP_Block_T,			CommonDataStrTable.GetString("ZWP_Block_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HLz_Block_T,			CommonDataStrTable.GetString("HLz_Block_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.GWZ_T,				CommonDataStrTable.GetString("GWZ_T"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.Gitter_GZ,			CommonDataStrTable.GetString("Gitter_GZ"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HLz_SX,				CommonDataStrTable.GetString("HLz_SX"));
			m_list.Add(NA_FP_Material_MwSorte_Enum.HLzL_SX,				CommonDataStrTable.GetString("HLzL_SX"));

		}
		/// <summary>
		/// Returns the live table shared by all callers rather than a copy.
		/// </summary>
		public static Hashtable GetList() {
			return m_list;
		}

		/// <summary>
		/// Covers seven kinds, one more than the switch in the Festigkeit list, because Porotone
		/// returns list_art7 here. Example: Porenbetonsteine returns {30, 31}. The array is
		/// returned without copying.
		/// </summary>
		public static int[] GetIndexList( NA_FP_Material_MwArt_Enum art){
			switch(art)	{
				case NA_FP_Material_MwArt_Enum.Mauerziegel :		
					return list_art1;
				case NA_FP_Material_MwArt_Enum.Kalksandsteine :		
					return list_art2;
				case NA_FP_Material_MwArt_Enum.Porenbetonsteine :		
					return list_art3;
				case NA_FP_Material_MwArt_Enum.Leichtbetonsteine :		
					return list_art4;
				case NA_FP_Material_MwArt_Enum.Normalbetonsteine :		
					return list_art5;
				case NA_FP_Material_MwArt_Enum.Huettensteine :		
					return list_art6;
				case NA_FP_Material_MwArt_Enum.Porotone :		
					return list_art7;
				// Also reached by an integer cast to NA_FP_Material_MwArt_Enum that matches none
				// of the seven named kinds.
				default:
					return null;


				}
		}
	}
}
