// Load case, load-case groups and the element colours of the FEM slab palette: the code uses them
// (Lastfalls, NemAll_FemPlatte_Last_Form, the load data, ColorSettings) and no file holds them.
using System;
using System.Collections;

namespace Dormebex.NemAll_FemPlatte
{
    /// <summary>One load case as the load-case table and the host exchange it.</summary>
    public class Lastfall
    {
        public int ID;
        public string Name = "";
        public bool Sichtbar;
        public bool Berechnung;
        public bool Eigengew;
        public int Punktlasten;
        public int Linienlasten;
        public int Flaechenlasten;
        public int Templasten;
        /// <summary>Index into Lastfall_Gruppe_List.GetList for the current norm.</summary>
        public int Gruppe_ID;
        public int Altgruppe;
        public bool Staendig;
        public double Factor = 1.0;
        public double Teilsicherh = 1.5;
        public bool Ueberlagern;
        public bool Leiteinwirk;

        /// <summary>An empty case; the caller sets its ID and values.</summary>
        public Lastfall()
        {
        }

        /// <summary>A new visible case under the next free ID.</summary>
        public Lastfall(string name)
        {
            Name = name;
            ID = ++Lastfalls.Lastfall_Last_ID;
            Sichtbar = true;
            Eigengew = true;
            Gruppe_ID = 0;
            Teilsicherh = 1.35;
        }
    }

    /// <summary>
    /// The action groups (Einwirkungsgruppen) a load case can belong to, per norm. The load-case
    /// table takes the list position as the group ID and derives the partial factor from it.
    /// </summary>
    public class Lastfall_Gruppe_List
    {
        private static readonly string[] m_din1045 = { "Gruppe_Staendig", "Gruppe_Verkehr", "Gruppe_Wind", "Gruppe_Schnee", "Gruppe_Temperatur", "Gruppe_Sonstige" };
        private static readonly string[] m_din1045_1 =
        {
            "Gruppe_Staendig", "Gruppe_Nutz_A", "Gruppe_Nutz_B", "Gruppe_Nutz_C", "Gruppe_Nutz_D", "Gruppe_Nutz_E",
            "Gruppe_Verkehr_F", "Gruppe_Verkehr_G", "Gruppe_Dach_H", "Gruppe_Schnee", "Gruppe_Schnee_1000",
            "Gruppe_Wind", "Gruppe_Temperatur", "Gruppe_Setzung", "Gruppe_Sonstige", "Gruppe_Aussergewoehnlich",
            "Gruppe_Erddruck"
        };
        private static readonly string[] m_b4700 =
        {
            "Gruppe_Staendig", "Gruppe_Nutz_A", "Gruppe_Nutz_B", "Gruppe_Nutz_C", "Gruppe_Nutz_D", "Gruppe_Nutz_E",
            "Gruppe_Schnee", "Gruppe_Wind", "Gruppe_Temperatur", "Gruppe_Sonstige", "Gruppe_Erddruck"
        };
        private static readonly string[] m_ec2 =
        {
            "Gruppe_Staendig", "Gruppe_Nutz_A", "Gruppe_Nutz_B", "Gruppe_Nutz_C", "Gruppe_Nutz_D", "Gruppe_Nutz_E",
            "Gruppe_Verkehr_F", "Gruppe_Verkehr_G", "Gruppe_Dach_H", "Gruppe_Schnee", "Gruppe_Wind",
            "Gruppe_Temperatur", "Gruppe_Sonstige", "Gruppe_Erddruck"
        };

        /// <summary>The group names of a norm in their table order.</summary>
        public static string[] GetList(NA_FP_Norm_Enum norm)
        {
            string[] ids;
            switch (norm)
            {
                case NA_FP_Norm_Enum.DIN_1045: ids = m_din1045; break;
                case NA_FP_Norm_Enum.DIN_1045_1: ids = m_din1045_1; break;
                case NA_FP_Norm_Enum.B_4700: ids = m_b4700; break;
                case NA_FP_Norm_Enum.EC2: ids = m_ec2; break;
                default: throw new ArgumentOutOfRangeException("norm", norm, null);
            }
            string[] names = new string[ids.Length];
            for (int i = 0; i < ids.Length; i++)
                names[i] = CommonDataStrTable.GetString(ids[i]);
            return names;
        }
    }

    /// <summary>Host colour numbers of the element kinds; ColorSettings edits them.</summary>
    public class Colors
    {
        public static int PlatteColor = 1;
        public static int WandColor = 2;
        public static int StuetzeColor = 3;
        public static int UnterzugColor = 4;
        public static int BruestungColor = 5;
        public static int AussparungColor = 6;
        public static int DickenbColor = 7;
        public static int BettungsbColor = 8;
        public static int BewehrungColor = 9;
        public static int TragrichtungColor = 10;
        public static int ZwangsObjectColor = 11;
        public static int PunktlastColor = 12;
        public static int LinienlastColor = 13;
        public static int FlaechenlastColor = 14;
        public static int TemplastColor = 15;
        public static int NetColor = 16;
    }
}
