/*
 * Keeps an ordered list of record definitions and finds those whose identifier list equals a given
 * string. SuchenEingDaten compares each entry's KennListe for exact equality.
 */
using System;
using System.Collections;


namespace Dormebex.BeltaNo.Daten {

    public class DatenListBG {
        //----------------------
        // Liste der Datendefinitionen
        //----------------------
        private ArrayList datenList;

        //==============================================
        // service methods
        //==============================================
        public DatenListBG() {
            datenList = new ArrayList();
        }

        public void NeueData(EinzelneDatenDefinitionBG ndata) {
            datenList.Add(ndata);
        }

        public int AnzahlDaten() {
            return (datenList.Count);
        }

        // liefert die Anzahl der passenden Eintraege und deren Indizes
        public int SuchenEingDaten(string klist, out int[] indverz) {
            // The array is sized for the case where every entry matches, and only the first anzahl
            // slots get filled. Example: for KennListe values "A", "B", "A" and klist "A",
            // gefunden starts [0, 2], anzahl is 2, and indverz becomes [0, 2]. An empty list gives
            // an empty array and 0.
            int[] gefunden = new int[datenList.Count];
            int anzahl = 0;
            for (int i=0; i<datenList.Count; i++) {
                EinzelneDatenDefinitionBG ddx = (EinzelneDatenDefinitionBG)datenList[i];
                if (ddx.GleicheDatenwert(klist))
                    gefunden[anzahl++] = i;
            }
            indverz = new int[anzahl];
            Array.Copy(gefunden, indverz, anzahl);
            return (anzahl);
        }

        //==============================================
        // property methods
        //==============================================
        public object this[int ind] {
            get { return (datenList[ind]); }
            set { datenList[ind] = value; }
        }
    }

}
