using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Dormebex.UserCatalog
{
    /// <summary>
    /// One attribute definition: its number (ifnr) and a single data-type character.
    /// </summary>
    public class DormerioAttribute
    {
        private int _ifnr;
        public int ifnr
        {
            get { return _ifnr; }
            set { _ifnr = value; }
        }
        private char _datentyp;
        public char datentyp
        {
            get { return _datentyp; }
            set { _datentyp = value; }
        }
    }

    /// <summary>
    /// Maps attribute names to their definitions, read from attrib.000 under the installation's
    /// network path.
    /// </summary>
    public class DormerioAttributes
    {
        private SortedList<String, DormerioAttribute> NemAttributes;
        public DormerioAttributes()
        {
            NemAttributes = new SortedList<string, DormerioAttribute>();

            RegistryKey rk = Registry.LocalMachine;
            rk = rk.OpenSubKey("SOFTWARE\\Dormebex\\Dormerio\\2008.0\\InstallRoot");
            String Pfad;
            Pfad = rk.GetValue("NetDrive").ToString() + rk.GetValue("NetPath").ToString() + "\\std\\attrib.000";

            using (StreamReader stream = new StreamReader(Pfad, Encoding.Default))
            {
                String line;
                line = stream.ReadLine();
                // The first two lines are header lines and are skipped.
                line = stream.ReadLine();
                while ((line = stream.ReadLine()) != null)
                {
                    DormerioAttribute nem = new DormerioAttribute();
                    // Fixed columns: the number sits in the first five characters and a hex size
                    // in characters 6 to 13; shorter lines throw.
                    int ifnr = Convert.ToInt32(line.Substring(0, 5));
                    int size = Convert.ToInt32(line.Substring(6, 8), 16);
                    // wenn in der Zeile kein '#' vorhanden ist, ist es ein entferntes Attribut
                    //          -1 als Indexwert wird bei einem entfernten Attribut zurueckgeliefert
                    //          5  entferntes Attribut; Zeile ist auskommentiert, bzw. beginnt mit '*'
                    int index = line.LastIndexOf('#');
                    // An index of 0 means '#' is the first character, and that line is skipped
                    // just like a line with no '#'.
                    if ((index > 0) && (size != 0)) // Nur Attribute wo die Bit-Anzahl <> 0 ist aufnehmen
                    {
                        // ein entferntes Attribut enthält Exportdaten, jedoch nicht Textdateflags,
                        // dadurch werden aus der Kommentarzeile immer 2 Eintraege (#+4 und #+5) gelesen
                        // (vgl. Kommentar eines entfernten Attributes)
                        String typeAndAttName = line.Substring(index);
                        // The type character sits four places after '#', and the name starts six
                        // places after it, e.g. "#abcdT Name" gives type 'T' and the name "Name".
                        char[] typeChar = typeAndAttName.ToCharArray(4, 1);
                        String attName = typeAndAttName.Substring(6);
                        nem.ifnr = ifnr;
                        nem.datentyp = typeChar[0];
                        try
                        {
                            // The first definition of a name is kept; later duplicates throw on
                            // Add and the catch skips them.
                            NemAttributes.Add(attName, nem);
                        }
                        catch (Exception)
                        {
                        }
                    }
                }

            }
        }

        public DormerioAttribute find(String name)
        {
            // The indexer throws KeyNotFoundException for an unknown name instead of returning
            // null.
            DormerioAttribute ap = NemAttributes[name];
            return ap;
        }
    }
}
