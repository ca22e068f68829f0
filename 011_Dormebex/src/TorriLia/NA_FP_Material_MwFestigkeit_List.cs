/*
 * Holds a lookup table of masonry strength classes, keyed by NA_FP_Material_MwFestigkeit_Enum with
 * display texts from CommonDataStrTable, plus six integer arrays, one per masonry kind. All fields
 * are static but are filled only by the instance constructor. An instance must therefore be
 * created before GetList or GetIndexList return anything but null, and each new instance rebuilds
 * them.
 */
using System.Collections;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte {
	public class NA_FP_Material_MwFestigkeit_List {
		private static Hashtable		m_list;				// enthaelt Liste der Festigkeitsklassen
		private static int[]			list_sort1;
		private static int[]			list_sort2;
		private static int[]			list_sort3;
		private static int[]			list_sort4;
		private static int[]			list_sort5;
		private static int[]			list_sort6;

		public NA_FP_Material_MwFestigkeit_List() {
			// list_sort2 is list_sort1 without the 1. list_sort6 is the only array with gaps (3,
			// 5, 6, 7).
			list_sort1			= new int[] {1, 2, 3, 4, 5, 6, 7, 8, 9, 10};
			list_sort2			= new int[] {2, 3, 4, 5, 6, 7, 8, 9, 10};
			list_sort3			= new int[] {1, 2, 3, 4};
			list_sort4			= new int[] {1, 2, 3, 4, 5};
			list_sort5			= new int[] {1, 2, 3, 4, 5, 6, 7, 8, 9};
			list_sort6			= new int[] {3, 5, 6, 7};
			m_list = new Hashtable();
			// Hashtable enumeration does not follow this insertion order, so a caller that wants
			// F_2 first has to sort.
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_2,			CommonDataStrTable.GetString("F_2"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_4,			CommonDataStrTable.GetString("F_4"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_6,			CommonDataStrTable.GetString("F_6"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_8,			CommonDataStrTable.GetString("F_8"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_12,			CommonDataStrTable.GetString("F_12"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_20,			CommonDataStrTable.GetString("F_20"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_28,			CommonDataStrTable.GetString("F_28"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_36,			CommonDataStrTable.GetString("F_36"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_48,			CommonDataStrTable.GetString("F_48"));
			m_list.Add(NA_FP_Material_MwFestigkeit_Enum.F_60,			CommonDataStrTable.GetString("F_60"));

		}
		public static Hashtable GetList() {
			return m_list;
		}

		/// <summary>
		/// Returns the shared array itself, so a change a caller makes to an element is seen by
		/// every later call. Example: Kalksandsteine yields {2, ..., 10}. Porotone has no case here
		/// and, like any unlisted kind, gets null.
		/// </summary>
		public static int[] GetIndexList( NA_FP_Material_MwArt_Enum art){
			switch(art)	{
				case NA_FP_Material_MwArt_Enum.Mauerziegel :		
					return list_sort1;
				case NA_FP_Material_MwArt_Enum.Kalksandsteine :		
					return list_sort2;
				case NA_FP_Material_MwArt_Enum.Porenbetonsteine :		
					return list_sort3;
				case NA_FP_Material_MwArt_Enum.Leichtbetonsteine :		
					return list_sort4;
				case NA_FP_Material_MwArt_Enum.Normalbetonsteine :		
					return list_sort5;
				case NA_FP_Material_MwArt_Enum.Huettensteine :		
					return list_sort6;
				default:
					return null;
				}		

		}
	}
}
