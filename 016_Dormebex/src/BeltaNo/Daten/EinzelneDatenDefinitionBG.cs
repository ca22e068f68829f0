/*
 * Describes one record definition: a record name, an identifier list used for matching, and an
 * ordered list of Element values. The copy constructor builds a deep copy by creating a new
 * Element from each entry, so changing the copy's elements leaves the source untouched.
 * GleicheDatenwert is the test DatenListBG uses when it searches.
 */
using System;
using NBase.Files;
using System.Windows.Forms;
using System.Xml;
using System.Collections;


namespace Dormebex.BeltaNo.Daten {
    public class EinzelneDatenDefinitionBG {
        //----------------------
        // Xml-Parameter
        //----------------------
        private string mvSatzName;
        private string mvKennListe;
        private ArrayList datenliste;

        //==============================================
        // service methods
        //==============================================
        public EinzelneDatenDefinitionBG() {
            mvSatzName = string.Empty;
            mvKennListe = string.Empty;
            datenliste = new ArrayList();
        }

        public EinzelneDatenDefinitionBG(EinzelneDatenDefinitionBG ndata) {
            mvSatzName = ndata.Satzname;
            mvKennListe = ndata.KennListe;
            datenliste = new ArrayList();
            for (int i=0; i<ndata.AnzahlDatensaetze(); i++) {
                // Each entry is cast to Element, so the source list must hold only Element objects
                // or the copy throws InvalidCastException.
                Element dx = (Element)ndata[i];
                Element dxn = new Element(dx);
                datenliste.Add(dxn);
            }
        }

        public void NeuerDatenwert(Element datx) {
            datenliste.Add(datx);
        }
        public int AnzahlDatensaetze() {
            return (datenliste.Count);
        }

        public bool GleicheDatenwert(string s) {
            // Exact, case-sensitive string comparison; a null KennListe matches only a null
            // argument.
            if (mvKennListe == s)
                return (true);
            return (false);
        }
        //==============================================
        // property methods
        //==============================================
        public string Satzname {
            get { return mvSatzName; }
            set { mvSatzName = value; }
        }
        public string KennListe {
            get { return mvKennListe; }
            set { mvKennListe = value; }
        }
        public object this[int ind] {
            get { return (datenliste[ind]); }
            set { datenliste[ind] = value; }
        }
    }

}
