/*
 * Loads billing records from a tab-separated text file and answers look-ups by their short text.
 * Verrechnungs_Data_Instance holds one shared Verrechnungs_Data, built on first access, whose
 * constructor reads the file. Setting the instance to null forces a new read on the next access.
 * The file is read in code page 1252. Each line containing VERRPOS_ opens a new Verrechnung, and
 * SaveValue fills its fields in column order from the tab fields after the first. The Get methods
 * return data from the first record whose Kurztext matches.
 */
using System;
using System.IO;
using System.Text;
using System.Collections;
using System.Windows.Forms;
using Dormebex.GUI;
using Dormebex.Interfaces;
using Dormebex.StringTable;
using Dormebex.Resource;
using Dormebex.Modelierer.StringTables;
using Dormebex.Modelierer.PG_Data;
namespace Dormebex.Modelierer
{
	public class Verrechnungs_Data_Instance
	{
        private static Verrechnungs_Data m_Verrechnungs_Data = null;
        public static Verrechnungs_Data FTW_Verrechnungs_Data
        {
            get 
            {
                // A null field is replaced by a freshly loaded instance, so the getter never
                // returns null.
                if (m_Verrechnungs_Data == null)
                    m_Verrechnungs_Data = new Verrechnungs_Data();

                return m_Verrechnungs_Data; 
            }
            set { m_Verrechnungs_Data = value; }
        }
	}

	public class Verrechnungs_Data
	{
        /// <summary>
        /// Starts a new record wherever it appears in a line.
        /// </summary>
        private const string verpos = "VERRPOS_";
        private const string extension = ".vpos";

        #region Variablen
        public ArrayList Verrechnungen;
        #endregion 

		#region Konstruktoren / Destruktoren
		public Verrechnungs_Data()
		{
            Verrechnungen = new ArrayList();
            // A missing file leaves Verrechnungen empty. The false result of FillArrayList is not
            // used.
            this.FillArrayList();
		}
		public Verrechnungs_Data(Verrechnungs_Data orig_data)
		{
            // Both instances share one list, so adding or removing through either changes the
            // other.
            this.Verrechnungen = orig_data.Verrechnungen;
		}

		#endregion

		#region Dateioperation-Methoden
		private string Verrechnungs_DataFileName()
		{
			StringBuilder buf = new StringBuilder();
			// The name is the TBP path, then the production file name, then .vpos, joined with no
			// separator. An empty production name is replaced by Local, so an empty buffer gives
			// the TBP path followed by Local.vpos.
			string fileName = NemAll_FileAccess.GetTBPPath();
			buf.Capacity = 256;
            NemAll_Fertigteile.GetProdFileNameNET(buf);
            if (buf.Length == 0)
                fileName += "Local";
            else fileName += buf.ToString();
			fileName =fileName  + extension;
            return fileName;
		}
        private bool FillArrayList()
        {
            Verrechnung verrechnung=null;
            string fileName = this.Verrechnungs_DataFileName();
            if (!File.Exists(fileName)) return false;
            using (StreamReader sr = new StreamReader(fileName, System.Text.Encoding.GetEncoding(1252)))
            {
                int index = 0;
                string line;
                while ((line = sr.ReadLine()) != null)
                {
                    if (line.IndexOf(verpos) > -1)
                    {
                        // A marker line adds the record being filled and starts a new one at field
                        // 1. Lines without the marker keep filling the current record from where
                        // it stopped, so one record may span several lines.
                        if (verrechnung != null)Verrechnungen.Add(verrechnung);
                        verrechnung = new Verrechnung();
                        index = 1;
                    }
                    // Column 0 is skipped on every line. For example, VERRPOS_A, 3, 12, P1, 100,
                    // KT gives VersionsNr 3, Satznummer 12, Projektname P1, Abrechnungsposition
                    // 100 and Kurztext KT, and leaves index at 6. The file must open with a marker
                    // line, since tab fields before it have no record to fill.
                    string[] split = line.Split('\t');
                    for (int i = 1; i < split.Length; i++) verrechnung.SaveValue(ref index, split[i]);
                }
                sr.Close();
            }
            // The last record has no following marker, so it is added here.
            if (verrechnung != null) Verrechnungen.Add(verrechnung);
            return true;
        }
        
		#endregion
        #region public methods
        public string[] GetKurztextComboStrings()
        {
            // Entry 0 is an empty string and record i goes to i+1. Two records A and B give empty,
            // A, B; an empty list gives just the empty entry.
            string[] strings = new string[Verrechnungen.Count+1];
            strings[0] = string.Empty;
            for (int i = 0; i < Verrechnungen.Count; i++) strings[i+1] = (Verrechnungen[i] as Verrechnung).Kurztext;
            return strings;
        }

        /// <summary>
        /// The first match wins, using culture-sensitive CompareTo, and -1 means no match. The
        /// string getters below search the same way and return an empty string when nothing
        /// matches.
        /// </summary>
        public int GetAbrechnungsposition(string _kurztext)
        {
            for (int i = 0; i < Verrechnungen.Count; i++)
                if (((Verrechnungen[i] as Verrechnung).Kurztext.CompareTo(_kurztext) == 0))
                    return (Verrechnungen[i] as Verrechnung).Abrechnungsposition;
            return -1;
        }

        public string GetVerrechnungseinheit(string _kurztext)
        {
            string retvert = string.Empty;
            for (int i = 0; i < Verrechnungen.Count; i++)
                if (((Verrechnungen[i] as Verrechnung).Kurztext.CompareTo(_kurztext) == 0))
                    return (Verrechnungen[i] as Verrechnung).Verrechnungseinheit;
            return retvert;
        }

        public string GetProduktionseinheit(string _kurztext)
        {
            string retvert = string.Empty;
            for (int i = 0; i < Verrechnungen.Count; i++)
                if (((Verrechnungen[i] as Verrechnung).Kurztext.CompareTo(_kurztext) == 0))
                    return (Verrechnungen[i] as Verrechnung).Produktionseinheit;
            return retvert;
        }

        public string GetBetonguete(string _kurztext)
        {
            string retvert = string.Empty;
            for (int i = 0; i < Verrechnungen.Count; i++)
                if (((Verrechnungen[i] as Verrechnung).Kurztext.CompareTo(_kurztext) == 0))
                    return (Verrechnungen[i] as Verrechnung).Betonguete;
            return retvert;
        }

        public string GetBetonguete2(string _kurztext)
        {
            string retvert = string.Empty;
            for (int i = 0; i < Verrechnungen.Count; i++)
                if (((Verrechnungen[i] as Verrechnung).Kurztext.CompareTo(_kurztext) == 0))
                    return (Verrechnungen[i] as Verrechnung).Betonguete2;
            return retvert;
        }

        #endregion
	}
    /// <summary>
    /// One billing record, with fields declared in the column order that SaveValue fills them.
    /// </summary>
    class Verrechnung
    {
        #region Variables
        public int VersionsNr;
        public int Satznummer;
        public string Projektname;
        public int Abrechnungsposition;
        public string Kurztext;
        public string LBPosNr;
        public string Bauteilgruppe;
        public string Betonguete;
        public string Verrechnungseinheit;
        public string Produktionseinheit;
        public string Betonguete2;
        #endregion       
        public Verrechnung()
        {
            VersionsNr = 0;
            Satznummer = 0;
            Projektname = string.Empty;
            Abrechnungsposition = 0;
            Kurztext = string.Empty;
            LBPosNr = string.Empty;
            Bauteilgruppe = string.Empty;
            Betonguete = string.Empty;
            Verrechnungseinheit = string.Empty;
            Produktionseinheit = string.Empty;
            Betonguete2 = string.Empty;
        }
        /// <summary>
        /// Stores split in the field chosen by index, 1 to 11, and advances index only on success.
        /// From 12 on it returns false and index stays put, so extra columns are ignored. Columns
        /// 1, 2 and 4 go through Convert.ToInt32, which throws on empty or non-numeric text and
        /// ends the whole file read.
        /// </summary>
        public bool SaveValue(ref int index,string split)
        {
            bool retvert = true;
            switch (index)
            {
                case 1: VersionsNr = Convert.ToInt32(split); break;
                case 2: Satznummer = Convert.ToInt32(split); break;
                case 3: Projektname = split; break;
                case 4: Abrechnungsposition = Convert.ToInt32(split); break;
                case 5: Kurztext = split; break;
                case 6: LBPosNr = split; break;
                case 7: Bauteilgruppe = split; break;
                case 8: Betonguete = split; break;
                case 9: Verrechnungseinheit = split; break;
                case 10: Produktionseinheit = split; break;
                case 11: Betonguete2 = split; break;
                default: retvert = false; break;
            }
            if(retvert) index = index + 1;
            return retvert;
        }
    }

}
