/*
 * Keeps one process-wide list of load cases (Lastfall objects) in static fields, together with a
 * selected index and a last-ID counter. The static constructor and InitLastfalls both leave the
 * list holding a single Lastfall named "Lastfall1". Lookups scan the list in order and return null
 * or -1 when nothing matches.
 */
using System;
using System.Collections;
using System.Windows.Forms;

namespace Dormebex.NemAll_FemPlatte {
	public class Lastfalls {
		// Diese Klasse stellt Methoden fuer die Lastfaelle bereit ("Lastfall1", etc.)

		private static ArrayList	m_lastfalls;		// Liste aller Lastfaelle
		/// <summary>
		/// Reset to 0 by the static constructor and by InitLastfalls, and never incremented here,
		/// so callers keep it current through Lastfall_Last_ID.
		/// </summary>
		private static int			m_lastfall_last_id;	// groesste bis jetzt verwendete ID
		private static int			m_selected_lastfall;	// ausgewaehlter Lastfall

		static Lastfalls() {
			m_lastfalls = new ArrayList();
			m_lastfall_last_id = 0;
			m_lastfalls.Add(new Lastfall("Lastfall1"));
		}
		public static void InitLastfalls(){
			DeleteAllLastfalls();
			m_lastfall_last_id = 0;
			m_lastfalls.Add(new Lastfall("Lastfall1"));
		}
		public static ArrayList List_Of_Lastfalls {
			get {
				return m_lastfalls;
			}
			set {
				m_lastfalls = value;
			}
		}
		public static int Lastfall_Last_ID{
			get {
				return m_lastfall_last_id;
			}
			set {
				m_lastfall_last_id = value;
			}
		}
		public static int Lastfall_Selected{
			get{
				// An empty list is refilled with "Lastfall1" first, so the index 0 returned below
				// always refers to an existing entry.
				if(m_lastfalls.Count==0){
					InitLastfalls();
				}
				// Example: with 3 load cases and a stored 5, the getter writes 0 back and returns
				// 0. The setter stores any value unchecked.
				if(m_lastfalls.Count>m_selected_lastfall&&m_selected_lastfall>=0){
					return m_selected_lastfall;
				}
				else{ 
					m_selected_lastfall=0;
					return m_selected_lastfall;
				}
			}
			set{
				m_selected_lastfall=value;
			}
	
		}
		public static Lastfall GetAt(int index) {
			// Any index outside 0..Count-1, negative ones included, yields null rather than an
			// exception.
			if(index >= 0 && index < m_lastfalls.Count) {
				return(Lastfall)m_lastfalls[index];
			}
			else {
				return null;
			}
		}
		public static Lastfall GetLastfall(int id){
			for(int i = 0; i < m_lastfalls.Count; i++){
				// If two entries share an ID, the first one in list order is returned.
				if(((Lastfall)m_lastfalls[i]).ID == id){
					return ((Lastfall)m_lastfalls[i]);
				}
							   
			}
			return null;
		}

		public static int GetLastfallIndex(string name){
			for(int i = 0; i < m_lastfalls.Count; i++){
				if(((Lastfall)m_lastfalls[i]).Name == name){
					return (i);
				}
							   
			}
			return -1;
		}

		public static int Count() {
			return m_lastfalls.Count;
		}
		public static void DeleteAllLastfalls() {
			m_lastfalls.RemoveRange(0, m_lastfalls.Count);
		}
		public static bool IsNameInUse(string name) {
			for(int i = 0; i < m_lastfalls.Count; i++) {
				// String == compares ordinally and is case-sensitive, so "lastfall1" does not
				// count as in use when "Lastfall1" exists.
				if(((Lastfall)m_lastfalls[i]).Name == name) {
					return true;
				}
			}
			return false;
		}
	}

}
