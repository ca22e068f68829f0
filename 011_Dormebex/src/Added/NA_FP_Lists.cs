// Selection lists the FEM slab palette uses and no file holds, in the pattern of its other
// NA_FP_*_List classes: a static table enum value -> display text from FemPlatte_CommonData,
// rebuilt by each new instance (CommonData creates one of each).
using System.Collections;

namespace Dormebex.NemAll_FemPlatte
{
    public class NA_FP_Stuetze_Form_List
    {
        private static Hashtable m_list;

        public NA_FP_Stuetze_Form_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Stuetze_Form_Enum.Kreis, CommonDataStrTable.GetString("Stuetze_Form_Kreis"));
            m_list.Add(NA_FP_Stuetze_Form_Enum.Rechteck, CommonDataStrTable.GetString("Stuetze_Form_Rechteck"));
            m_list.Add(NA_FP_Stuetze_Form_Enum.Hohl_Rechteck, CommonDataStrTable.GetString("Stuetze_Form_Hohl_Rechteck"));
            m_list.Add(NA_FP_Stuetze_Form_Enum.Hohl_Kreis, CommonDataStrTable.GetString("Stuetze_Form_Hohl_Kreis"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Unterzug_Art_List
    {
        private static Hashtable m_list;

        public NA_FP_Unterzug_Art_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Unterzug_Art_Enum.Unterzug, CommonDataStrTable.GetString("Unterzug_Art_Unterzug"));
            m_list.Add(NA_FP_Unterzug_Art_Enum.Ueberzug, CommonDataStrTable.GetString("Unterzug_Art_Ueberzug"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Bruestung_Art_List
    {
        private static Hashtable m_list;

        public NA_FP_Bruestung_Art_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Bruestung_Art_Enum.Tragent, CommonDataStrTable.GetString("Bruestung_Art_Tragent"));
            m_list.Add(NA_FP_Bruestung_Art_Enum.Aufgesetzt, CommonDataStrTable.GetString("Bruestung_Art_Aufgesetzt"));
            m_list.Add(NA_FP_Bruestung_Art_Enum.Vorgehangt, CommonDataStrTable.GetString("Bruestung_Art_Vorgehangt"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Bewehrung_Lage_List
    {
        private static Hashtable m_list;

        public NA_FP_Bewehrung_Lage_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Bewehrung_Lage_Enum.Unten, CommonDataStrTable.GetString("Bewehrung_Lage_Unten"));
            m_list.Add(NA_FP_Bewehrung_Lage_Enum.Oben, CommonDataStrTable.GetString("Bewehrung_Lage_Oben"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Bewehrung_Art_List
    {
        private static Hashtable m_list;

        public NA_FP_Bewehrung_Art_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Bewehrung_Art_Enum.Matte, CommonDataStrTable.GetString("Bewehrung_Art_Matte"));
            m_list.Add(NA_FP_Bewehrung_Art_Enum.Stabstahl, CommonDataStrTable.GetString("Bewehrung_Art_Stabstahl"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Netz_Erg_List
    {
        private static Hashtable m_list;

        public NA_FP_Netz_Erg_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Netz_Erg_Enum.Mittelp, CommonDataStrTable.GetString("Netz_Erg_Mittelp"));
            m_list.Add(NA_FP_Netz_Erg_Enum.Knoten, CommonDataStrTable.GetString("Netz_Erg_Knoten"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Material_Type_List
    {
        private static Hashtable m_list;

        public NA_FP_Material_Type_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Material_Type_Enum.Stahlbeton, CommonDataStrTable.GetString("Material_Type_Stahlbeton"));
            m_list.Add(NA_FP_Material_Type_Enum.Mauerwerk, CommonDataStrTable.GetString("Material_Type_Mauerwerk"));
            m_list.Add(NA_FP_Material_Type_Enum.Stahl, CommonDataStrTable.GetString("Material_Type_Stahl"));
            m_list.Add(NA_FP_Material_Type_Enum.Holz, CommonDataStrTable.GetString("Material_Type_Holz"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Lagerb_Count_List
    {
        private static Hashtable m_list;

        public NA_FP_Lagerb_Count_List()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Lagerb_Count_Enum.Frei, CommonDataStrTable.GetString("Lagerb_Count_Frei"));
            m_list.Add(NA_FP_Lagerb_Count_Enum.Starr, CommonDataStrTable.GetString("Lagerb_Count_Starr"));
            m_list.Add(NA_FP_Lagerb_Count_Enum.Berechnen, CommonDataStrTable.GetString("Lagerb_Count_Berechnen"));
            m_list.Add(NA_FP_Lagerb_Count_Enum.Manual, CommonDataStrTable.GetString("Lagerb_Count_Manual"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

    public class NA_FP_Lagerb_Count_List_NoCompute
    {
        private static Hashtable m_list;

        public NA_FP_Lagerb_Count_List_NoCompute()
        {
            m_list = new Hashtable();
            m_list.Add(NA_FP_Lagerb_Count_Enum_NoCompute.Frei, CommonDataStrTable.GetString("Lagerb_Count_Frei"));
            m_list.Add(NA_FP_Lagerb_Count_Enum_NoCompute.Starr, CommonDataStrTable.GetString("Lagerb_Count_Starr"));
            m_list.Add(NA_FP_Lagerb_Count_Enum_NoCompute.Manual, CommonDataStrTable.GetString("Lagerb_Count_Manual"));
        }

        public static Hashtable GetList()
        {
            return m_list;
        }
    }

}
