/*
 * Builds a static table of 20 mortar strength entries. Each is keyed by an
 * NA_FP_Material_MwMFestigkeit_Enum value and mapped to the text that CommonDataStrTable returns
 * for the matching key string. Nothing here filters the entries by context; GetList hands out the
 * whole table.
 */
using System.Collections;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte {
	public class NA_FP_Material_MwMFestigkeit_List {
		// Liste der definierten Moertelfestigkeiten
		private static Hashtable		m_list;				// enthaelt Liste der Moertelfestigkeiten

		/// <summary>
		/// The static table is assigned only here, so GetList returns null until an instance
		/// exists. Each new instance replaces the table with a fresh one.
		/// </summary>
		public NA_FP_Material_MwMFestigkeit_List() {
			m_list = new Hashtable();
			// Every key appears once. A repeated key would make Hashtable.Add throw and leave the
			// table partly filled.
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_1,			CommonDataStrTable.GetString("MF_1"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_1_2,		CommonDataStrTable.GetString("MF_1_2"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_1_4,		CommonDataStrTable.GetString("MF_1_4"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_1_7,		CommonDataStrTable.GetString("MF_1_7"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_2,			CommonDataStrTable.GetString("MF_2"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_2_5,		CommonDataStrTable.GetString("MF_2_5"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_3,			CommonDataStrTable.GetString("MF_3"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_3_5,		CommonDataStrTable.GetString("MF_3_5"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_4,			CommonDataStrTable.GetString("MF_4"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_4_5,		CommonDataStrTable.GetString("MF_4_5"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_5,			CommonDataStrTable.GetString("MF_5"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_5_5,		CommonDataStrTable.GetString("MF_5_5"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_6,			CommonDataStrTable.GetString("MF_6"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_7,			CommonDataStrTable.GetString("MF_7"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_9,			CommonDataStrTable.GetString("MF_9"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_11,			CommonDataStrTable.GetString("MF_11"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_13,			CommonDataStrTable.GetString("MF_13"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_16,			CommonDataStrTable.GetString("MF_16"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_20,			CommonDataStrTable.GetString("MF_20"));
			m_list.Add(NA_FP_Material_MwMFestigkeit_Enum.MF_25,			CommonDataStrTable.GetString("MF_25"));
				
		}
		/// <summary>
		/// Returns the live Hashtable, not a copy, and its enumeration order is not the insertion
		/// order.
		/// </summary>
		public static Hashtable GetList() {
			return m_list;
		}




	}
}
