/*
 * Holds a static table of 19 bulk-density classes, each keyed by NA_FP_Material_MwRohdichte_Enum
 * with a display text from CommonDataStrTable, plus 22 integer arrays. It selects one array from
 * the design type and the masonry sort. Under nachTabelle the sort is routed through grouped
 * switch cases to one of the first 21 arrays. Under nachEignung the sort is ignored and the array
 * 1 to 19 comes back. The instance constructor fills every static field, so the getters return
 * null until an instance has been created, and each new instance replaces the table and arrays.
 */
using System.Collections;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte {
	public class NA_FP_Material_MwRohdichte_List {
		// Liste der definierten Rohdichteklassen
		private static Hashtable		m_list;				// enthaelt Liste der definierten Rohdichteklassen
		/// <summary>
		/// Used only as return values of GetIndexList. Several sorts share one array, so the same
		/// array object reaches callers for every sort in its group.
		/// </summary>
		private static int[] list_sort1;
		private static int[] list_sort2;
		private static int[] list_sort3;
		private static int[] list_sort4;
		private static int[] list_sort5;
		private static int[] list_sort6;
		private static int[] list_sort7;
		private static int[] list_sort8;
		private static int[] list_sort9;
		private static int[] list_sort10;
		private static int[] list_sort11;
		private static int[] list_sort12;
		private static int[] list_sort13;
		private static int[] list_sort14;
		private static int[] list_sort15;
		private static int[] list_sort16;
		private static int[] list_sort17;
		private static int[] list_sort18;
		private static int[] list_sort19;
		private static int[] list_sort20;
		private static int[] list_sort21;
		private static int[] list_sort22;

		public NA_FP_Material_MwRohdichte_List() {
			// Lengths range from one value (list_sort11, 12, 14, 15, 16 and 18) to nineteen
			// (list_sort22). Most are ascending runs with gaps; for example, list_sort2 skips 7
			// and 9.
			list_sort1=new int[]{13,14,15,16,17,18};
			list_sort2=new int[]{6,8,10,11,12};
			list_sort3=new int[]{4,6,8,10,11,12};
			list_sort4=new int[]{6,8,10,11,12,13,14,15,16,17,18};
			list_sort5=new int[]{1,2,3,4};
			list_sort6=new int[]{4,6,8,10,11,12,13,14};
			list_sort7=new int[]{4,6,8,10,11,12,13,14,15,16,17};
			list_sort8=new int[]{11,12,13,14,15,16,17,18,19};
			list_sort9=new int[]{15,16,17,18};
			list_sort10=new int[]{12,13,14,15};
			list_sort11=new int[]{7};
			list_sort12=new int[]{8};
			list_sort13=new int[]{9,10};
			list_sort14=new int[]{10};
			list_sort15=new int[]{6};
			list_sort16=new int[]{9};
			list_sort17=new int[]{11,12,13};
			list_sort18=new int[]{13};
			// list_sort19 to list_sort21 are nested, {6,7,8,9}, {6,7,8} and {7,8}. They are
			// reached by Gitter_GZ, HLz_SX and HLzL_SX respectively.
			list_sort19=new int[]{6,7,8,9};
			list_sort20=new int[]{6,7,8};
			list_sort21=new int[]{7,8};
			// The only array returned for nachEignung. It lists every integer from 1 to 19 without
			// gaps.
			list_sort22=new int[]{1,2,3,4,5,6,7,8,9,10,11,12,13,14,15,16,17,18,19};
			m_list = new Hashtable();
			// Keys must be distinct, because Hashtable.Add throws on a repeated key. Enumerating
			// the finished table does not follow this insertion order.
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_35,			CommonDataStrTable.GetString("R_0_35"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_4,			CommonDataStrTable.GetString("R_0_4"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_45,			CommonDataStrTable.GetString("R_0_45"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_5,			CommonDataStrTable.GetString("R_0_5"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_55,			CommonDataStrTable.GetString("R_0_55"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_6,			CommonDataStrTable.GetString("R_0_6"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_65,			CommonDataStrTable.GetString("R_0_65"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_7,			CommonDataStrTable.GetString("R_0_7"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_75,			CommonDataStrTable.GetString("R_0_75"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_8,			CommonDataStrTable.GetString("R_0_8"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_0_9,			CommonDataStrTable.GetString("R_0_9"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_1,				CommonDataStrTable.GetString("R_1"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_1_2,			CommonDataStrTable.GetString("R_1_2"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_1_4,			CommonDataStrTable.GetString("R_1_4"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_1_6,			CommonDataStrTable.GetString("R_1_6"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_1_8,			CommonDataStrTable.GetString("R_1_8"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_2,			CommonDataStrTable.GetString("R_2"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_2_2,			CommonDataStrTable.GetString("R_2_2"));
			m_list.Add(NA_FP_Material_MwRohdichte_Enum.R_2_4,			CommonDataStrTable.GetString("R_2_4"));
		
		}
		/// <summary>
		/// Returns the shared Hashtable itself, so a change by one caller is seen by every other
		/// caller.
		/// </summary>
		public static Hashtable GetList() {
			return m_list;
		}

		/// <summary>
		/// The result is one of the shared arrays, not a copy, so changes to it are seen by later
		/// calls for the same group.
		/// </summary>
		public static int[] GetIndexList( NA_FP_Material_MwTyp_Enum typ, NA_FP_Material_MwSorte_Enum sort){
				if(typ==NA_FP_Material_MwTyp_Enum.nachTabelle){
					switch(sort)	{
					// A case label without its own return falls through to the next label, so MZ
					// and HLZ both get list_sort1 {13,...,18}.
					case NA_FP_Material_MwSorte_Enum.MZ :	
					case NA_FP_Material_MwSorte_Enum.HLZ :	
						return list_sort1;
					case NA_FP_Material_MwSorte_Enum.HLZ_L :		
						return list_sort2;
					case NA_FP_Material_MwSorte_Enum.LLz :		
					case NA_FP_Material_MwSorte_Enum.LLp :		
						return list_sort3;
					case NA_FP_Material_MwSorte_Enum.KS :		
					case NA_FP_Material_MwSorte_Enum.KSL :		
					case NA_FP_Material_MwSorte_Enum.KS_Bl :		
					case NA_FP_Material_MwSorte_Enum.KS_Hbl :		
						return list_sort4;
					// PB and PP get {1,2,3,4}, the only array whose values all lie below 5.
					case NA_FP_Material_MwSorte_Enum.PB :		
					case NA_FP_Material_MwSorte_Enum.PP :		
						return list_sort5;
					case NA_FP_Material_MwSorte_Enum.Hbl :		
						return list_sort6;
					case NA_FP_Material_MwSorte_Enum.V :		
					case NA_FP_Material_MwSorte_Enum.Vbl :		
						return list_sort7;
					case NA_FP_Material_MwSorte_Enum.Hbn :		
					case NA_FP_Material_MwSorte_Enum.Vbn :		
					case NA_FP_Material_MwSorte_Enum.Vn :		
					case NA_FP_Material_MwSorte_Enum.Tbn :		
						return list_sort8;
					case NA_FP_Material_MwSorte_Enum.HSV :		
						return list_sort9;
					case NA_FP_Material_MwSorte_Enum.HSL :		
					case NA_FP_Material_MwSorte_Enum.HSHbl :		
						return list_sort10;
					case NA_FP_Material_MwSorte_Enum.Plan_T12 :		
						return list_sort11;
					case NA_FP_Material_MwSorte_Enum.Plan_T14 :		
					case NA_FP_Material_MwSorte_Enum.Block_T14 :		
						return list_sort12;
					case NA_FP_Material_MwSorte_Enum.Plan_T16 :		
					case NA_FP_Material_MwSorte_Enum.Plan_T16EB :		
					case NA_FP_Material_MwSorte_Enum.Block_T16 :		
						return list_sort13;
					// Six sorts share list_sort14. For example, Block_TE returns the one-element
					// array {10}.
					case NA_FP_Material_MwSorte_Enum.Plan_T :		
					case NA_FP_Material_MwSorte_Enum.ZWP_Plan_T :		
					case NA_FP_Material_MwSorte_Enum.Keller_Plan_T :		
					case NA_FP_Material_MwSorte_Enum.Block_T :		
					case NA_FP_Material_MwSorte_Enum.Block_TE :		
					case NA_FP_Material_MwSorte_Enum.ZWP_Block_T :		
						return list_sort14;
					case NA_FP_Material_MwSorte_Enum.Block_T12 :		
						return list_sort15;
					case NA_FP_Material_MwSorte_Enum.Block_T16EB :		
						return list_sort16;
					case NA_FP_Material_MwSorte_Enum.HLz_Block_T :		
						return list_sort17;
					case NA_FP_Material_MwSorte_Enum.GWZ_T :		
						return list_sort18;
					case NA_FP_Material_MwSorte_Enum.Gitter_GZ :		
						return list_sort19;
					case NA_FP_Material_MwSorte_Enum.HLz_SX :		
						return list_sort20;
					case NA_FP_Material_MwSorte_Enum.HLzL_SX :		
						return list_sort21;
					// Under nachTabelle, any sort not named above returns null, including an
					// integer cast to the enum that matches no member.
					default:
						return null;
					
					}
				}
				else if(typ==NA_FP_Material_MwTyp_Enum.nachEignung){
					return list_sort22;
				}
				// Reached only when typ is neither nachTabelle nor nachEignung.
				return null;
		}
	}
}
