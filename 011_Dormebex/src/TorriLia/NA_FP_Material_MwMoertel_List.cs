/*
 * Holds a static table of eight mortar groups, with display texts from CommonDataStrTable, and
 * five integer arrays. It picks one array from the design type and the masonry strength class. The
 * instance constructor fills the static fields, so an instance must exist before the static
 * getters return anything but null.
 */
using System.Collections;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte {
	public class NA_FP_Material_MwMoertel_List {
		// Liste der definierten Mörtelgruppen
		private static Hashtable		m_list;				// enthaelt Liste der Moertelgruppen
		private static int[] list_sort1;
		private static int[] list_sort2;
		private static int[] list_sort3;
		private static int[] list_sort4;
		private static int[] list_sort5;

		public NA_FP_Material_MwMoertel_List() {
			list_sort1 = new int[] {0,1,2,6,7};
			list_sort2 = new int[] {0,1,2,3,6,7};
			list_sort3 = new int[] {0,1,2,3,4,6,7};
			list_sort4 = new int[] {1,2,3,4,6,7};
			// The shortest array. Only F_36, F_48 and F_60 map to it.
			list_sort5 = new int[] {3,4};
			m_list = new Hashtable();
			m_list.Add(NA_FP_Material_MwMoertel_Enum.I,					CommonDataStrTable.GetString("I"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.II,				CommonDataStrTable.GetString("II"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.IIA,				CommonDataStrTable.GetString("IIA"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.III,				CommonDataStrTable.GetString("III"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.IIIA,				CommonDataStrTable.GetString("IIIA"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.DM,				CommonDataStrTable.GetString("DM"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.LM21,				CommonDataStrTable.GetString("LM21"));
			m_list.Add(NA_FP_Material_MwMoertel_Enum.LM36,				CommonDataStrTable.GetString("LM36"));
		}
		public static Hashtable GetList() {
			return m_list;
		}

		/// <summary>
		/// Under nachTabelle, strength classes share arrays through grouped case labels. For
		/// example, F_6 lands with F_4 and F_8 on {0,1,2,3,6,7}, and F_48 gets {3,4}. Under
		/// nachEignung stfk is ignored and list_sort3, the F_12/F_20 array, is returned. Any other
		/// type returns null.
		/// </summary>
		public static int[] GetIndexList( NA_FP_Material_MwTyp_Enum typ, NA_FP_Material_MwFestigkeit_Enum stfk){
				if(typ==NA_FP_Material_MwTyp_Enum.nachTabelle){
					switch(stfk)	{
					case NA_FP_Material_MwFestigkeit_Enum.F_2 :					
						return list_sort1;
					case NA_FP_Material_MwFestigkeit_Enum.F_4 :					
					case NA_FP_Material_MwFestigkeit_Enum.F_6 :					
					case NA_FP_Material_MwFestigkeit_Enum.F_8 :					
						return list_sort2;
					case NA_FP_Material_MwFestigkeit_Enum.F_12 :					
					case NA_FP_Material_MwFestigkeit_Enum.F_20 :					
						return list_sort3;
					case NA_FP_Material_MwFestigkeit_Enum.F_28 :					
						return list_sort4;
					case NA_FP_Material_MwFestigkeit_Enum.F_36 :					
					case NA_FP_Material_MwFestigkeit_Enum.F_48 :					
					case NA_FP_Material_MwFestigkeit_Enum.F_60 :					
						return list_sort5;
					default:
						return null;
					}
				}
				else if(typ==NA_FP_Material_MwTyp_Enum.nachEignung)	{
					return list_sort3;
				}
				return null;
		}
	}
}
