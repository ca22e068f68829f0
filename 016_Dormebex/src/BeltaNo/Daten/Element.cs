/*
 * Holds one data value under a record name in integer, double and string form at once, plus a type
 * string. The copy constructor copies all five fields. SetzeAlleDatenAufNull resets the three
 * value forms and keeps the name and type.
 */
using System;
using NBase.Files;
using System.Windows.Forms;

namespace Dormebex.BeltaNo.Daten {
    public class Element {
        private string mvSatzName;      
        private int mvInt;     
        private double mvDouble;        
        private string mvString;
        private string mvStrType;

        public Element() {
            mvSatzName = String.Empty;  
            mvInt = 0;           
            mvDouble = 0.0;      
            // The string form starts as "0" rather than empty, to match the numeric zeros.
            // SetzeAlleDatenAufNull restores the same three values.
            mvString = "0";     
            mvStrType = String.Empty;  
        }

        public Element(Element dx) {
            mvSatzName = dx.Satzname;
            mvInt      = dx.DatenInt;
            mvDouble   = dx.DatenDouble;
            mvString   = dx.DatenString;
            mvStrType  = dx.DatenType;
        }

        public bool GleicherSatzName(string satzname) {
            // Exact, case-sensitive equality with the stored record name.
            if (mvSatzName == satzname)
                return (true);
            else
                return (false);
        }
        public void SetzeAlleDatenAufNull() {
            mvInt = 0;
            mvDouble = 0.0;
            mvString = "0";
        }

        /// <summary>
        /// property implementation
        /// </summary>
       
        public string Satzname {
            get { return mvSatzName; }
            set { mvSatzName = value; }
        }
        public int DatenInt {
            get { return mvInt; }
            set { mvInt = value; }
        }
        public double DatenDouble {
            get { return mvDouble; }
            set { mvDouble = value; }
        }
        public string DatenString {
            get { return mvString; }
            set { mvString = value; }
        }
        public string DatenType {
            get { return mvStrType; }
            set { mvStrType = value; }
        }
    }

}
