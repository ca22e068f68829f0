/*
 * Builds lookup tables for the plate module. Each table maps an enum value to a localized display
 * string read from the embedded "FemPlatte_CommonData" string table. Some tables also have int
 * arrays that say which of those values are offered for a given norm or type. Every table and
 * array is a static field that is filled only by its class's constructor, which the CommonData
 * constructor calls. The static accessors therefore return null until that has happened, and each
 * new construction replaces the tables. Callers read the full table through GetList and filter it
 * with GetIndexList or IsValueInList.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Reflection;
using System.Resources;

// ObvoNia-Module
using Dormebex.Resource;

namespace Dormebex.NemAll_FemPlatte
{

/// <summary>
/// Zusammenfassung der Stringtabelle für module Steuerung
/// </summary>
public class CommonDataStrTable
{
   /// <summary>
   /// The one string table shared by every list class below; each constructor fills its display
   /// values through GetString.
   /// </summary>
   static private NemStringTable m_strtable;

   /// <summary>
   /// Static constructor, so the table is loaded once, before the first GetString call, whichever
   /// list class makes it. If loading throws, the runtime raises a TypeInitializationException, and
   /// every later use of this class fails the same way.
   /// </summary>
   static CommonDataStrTable()
   {
      m_strtable = new NemStringTable((Assembly.GetExecutingAssembly()), "FemPlatte_CommonData");
   }


   /// <summary>
   /// Passes the key straight to the loaded table. The keys used in this file, such as "B_15", are
   /// resource ids, and the returned text is what the lists store as display values.
   /// </summary>
   public static string GetString(string ids)
   {
      return m_strtable.GetString(ids);
   }
}


/// <summary>
/// Enthält die Liste der Normen
/// </summary>
public class NA_FP_Norm_List
{
    /// <summary>
    /// Static, so all instances share one table and the last constructed instance wins; the field
    /// is null until the first constructor call.
    /// </summary>
    private static Hashtable m_norm_string_list;
    /// <summary>
    /// Keyed like the string table, by norm enum value, with one Bitmap per norm.
    /// </summary>
    private static Hashtable m_norm_image_list;    
 
    /// <summary>
    /// Rebuilds both tables from scratch on every call, so a second instance replaces the
    /// Hashtables instead of adding to them. Within one build, a repeated key would make
    /// Hashtable.Add throw.
    /// </summary>
    public NA_FP_Norm_List()
    {
        // List init.
        m_norm_string_list = new Hashtable();
        // Keys are boxed NA_FP_Norm_Enum values. A lookup must use that enum type, because a plain
        // int with the same value does not equal a boxed enum key.
        m_norm_string_list.Add(NA_FP_Norm_Enum.DIN_1045,   CommonDataStrTable.GetString("Norm_DIN_1045"));
        m_norm_string_list.Add(NA_FP_Norm_Enum.DIN_1045_1, CommonDataStrTable.GetString("Norm_DIN_1045_1"));
        m_norm_string_list.Add(NA_FP_Norm_Enum.B_4700,     CommonDataStrTable.GetString("Norm_B_4700"));
        m_norm_string_list.Add(NA_FP_Norm_Enum.EC2,        CommonDataStrTable.GetString("Norm_EC2"));

        // Bilderliste für Normen
        m_norm_image_list = new Hashtable();
        // Each manifest resource name below must match the embedded name exactly, including the
        // "res." prefix.
        Assembly tmp_assembly = Assembly.GetExecutingAssembly();
        m_norm_image_list.Add(NA_FP_Norm_Enum.DIN_1045,   new Bitmap(tmp_assembly.GetManifestResourceStream("res.norm_de_20_13.png")));
        // DIN_1045_1 reuses the picture resource of DIN_1045, but a separate stream and Bitmap
        // object are created for it.
        m_norm_image_list.Add(NA_FP_Norm_Enum.DIN_1045_1, new Bitmap(tmp_assembly.GetManifestResourceStream("res.norm_de_20_13.png")));
        m_norm_image_list.Add(NA_FP_Norm_Enum.B_4700,     new Bitmap(tmp_assembly.GetManifestResourceStream("res.norm_at_20_13.png")));
        m_norm_image_list.Add(NA_FP_Norm_Enum.EC2,        new Bitmap(tmp_assembly.GetManifestResourceStream("res.norm_it_20_13.png")));
    }


    /// <summary>
    /// Gibt die Stringliste zurück
    /// </summary>
    /// <returns></returns>
    public static Hashtable GetStringList()
    {
        // Returns the shared table itself, not a copy, so a change made by one caller is seen by
        // all of them; returns null before any instance exists.
        return m_norm_string_list;
    }


    /// <summary>
    /// Gibt die Bilderliste zurück
    /// </summary>
    /// <returns></returns>
    public static Hashtable GetImageList()
    {
        // Same sharing rule and null case as GetStringList.
        return m_norm_image_list;
    }

} // end class
#region Baustoffe

#region Beton
/// <summary>
/// Enthält die Liste der Betonfestigkeiten
/// </summary>
public class NA_FP_Material_Beton_List
{
    /// <summary>
    /// Full table of every concrete grade across all norms, keyed by NA_FP_Material_Beton_Enum.
    /// Hashtable keeps no insertion order, so the per-norm arrays below are the only ordered view.
    /// </summary>
    private static Hashtable m_list;
    /// <summary>
    /// Each array holds the enum values, cast to int, that are allowed for one norm; GetIndexList
    /// and IsValueInList decide which array belongs to which norm.
    /// </summary>
    private static int[] list_norm1;
    private static int[] list_norm2;
    private static int[] list_norm3;
    private static int[] list_norm4;

    /// <summary>
    /// Fills the four per-norm arrays first and then the full display table. All of them are static
    /// and are overwritten on every construction.
    /// </summary>
    public NA_FP_Material_Beton_List()
    {
        // List init.
        list_norm1 = new int[] { (int)NA_FP_Material_Beton_Enum.B_15,
                                 (int)NA_FP_Material_Beton_Enum.B_25,
                                 (int)NA_FP_Material_Beton_Enum.B_35,
                                 (int)NA_FP_Material_Beton_Enum.B_45,
                                 (int)NA_FP_Material_Beton_Enum.B_55};

        // Used for DIN_1045_1, which is the norm CommonData starts with; it lists 11 grades from
        // C_12_15 up to C_60_75.
        list_norm2 = new int[] { (int)NA_FP_Material_Beton_Enum.C_12_15,
                                 (int)NA_FP_Material_Beton_Enum.C_16_20,
                                 (int)NA_FP_Material_Beton_Enum.C_20_25,
                                 (int)NA_FP_Material_Beton_Enum.C_25_30,
                                 (int)NA_FP_Material_Beton_Enum.C_30_37,
                                 (int)NA_FP_Material_Beton_Enum.C_35_45,
                                 (int)NA_FP_Material_Beton_Enum.C_40_50,
                                 (int)NA_FP_Material_Beton_Enum.C_45_55,
                                 (int)NA_FP_Material_Beton_Enum.C_50_60,
                                 (int)NA_FP_Material_Beton_Enum.C_55_67,
                                 (int)NA_FP_Material_Beton_Enum.C_60_75};

        // B_4700 mixes both families, six B grades and eight C grades, 14 in all. B_20, B_30,
        // B_40, B_50 and B_60 are offered only here.
        list_norm3 = new int[] { (int)NA_FP_Material_Beton_Enum.B_20,
                                 (int)NA_FP_Material_Beton_Enum.B_25,
                                 (int)NA_FP_Material_Beton_Enum.B_30,
                                 (int)NA_FP_Material_Beton_Enum.B_40,
                                 (int)NA_FP_Material_Beton_Enum.B_50,
                                 (int)NA_FP_Material_Beton_Enum.B_60,
                                 (int)NA_FP_Material_Beton_Enum.C_16_20,
                                 (int)NA_FP_Material_Beton_Enum.C_20_25,
                                 (int)NA_FP_Material_Beton_Enum.C_25_30,
                                 (int)NA_FP_Material_Beton_Enum.C_30_37,
                                 (int)NA_FP_Material_Beton_Enum.C_35_45,
                                 (int)NA_FP_Material_Beton_Enum.C_40_50,
                                 (int)NA_FP_Material_Beton_Enum.C_45_55,
                                 (int)NA_FP_Material_Beton_Enum.C_50_60};

        // EC2 gets the DIN_1045_1 list without its two highest grades, C_55_67 and C_60_75.
        list_norm4 = new int[] { (int)NA_FP_Material_Beton_Enum.C_12_15,
                                 (int)NA_FP_Material_Beton_Enum.C_16_20,
                                 (int)NA_FP_Material_Beton_Enum.C_20_25,
                                 (int)NA_FP_Material_Beton_Enum.C_25_30,
                                 (int)NA_FP_Material_Beton_Enum.C_30_37,
                                 (int)NA_FP_Material_Beton_Enum.C_35_45,
                                 (int)NA_FP_Material_Beton_Enum.C_40_50,
                                 (int)NA_FP_Material_Beton_Enum.C_45_55,
                                 (int)NA_FP_Material_Beton_Enum.C_50_60};

        // alle Betonsorten (wichtig: Speicherung erfolgt über Hashtable.Count)
        m_list = new Hashtable();
            // --- DIN 1045 ---
        m_list.Add(NA_FP_Material_Beton_Enum.B_15,    CommonDataStrTable.GetString("B_15"));
        // Every enum value used in any norm array needs an entry here, or a caller that resolves
        // the array's values to names will find nothing.
        m_list.Add(NA_FP_Material_Beton_Enum.B_20,    CommonDataStrTable.GetString("B_20"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_25,    CommonDataStrTable.GetString("B_25"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_30,    CommonDataStrTable.GetString("B_30"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_35,    CommonDataStrTable.GetString("B_35"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_40,    CommonDataStrTable.GetString("B_40"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_45,    CommonDataStrTable.GetString("B_45"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_50,    CommonDataStrTable.GetString("B_50"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_55,    CommonDataStrTable.GetString("B_55"));
        m_list.Add(NA_FP_Material_Beton_Enum.B_60,    CommonDataStrTable.GetString("B_60"));

            // --- DIN 1045-1 ---
        m_list.Add(NA_FP_Material_Beton_Enum.C_12_15, CommonDataStrTable.GetString("C_12_15"));
        // A C grade that several norms share still has exactly one entry here; the norm arrays
        // decide where it is offered.
        m_list.Add(NA_FP_Material_Beton_Enum.C_16_20, CommonDataStrTable.GetString("C_16_20"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_20_25, CommonDataStrTable.GetString("C_20_25"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_25_30, CommonDataStrTable.GetString("C_25_30"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_30_37, CommonDataStrTable.GetString("C_30_37"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_35_45, CommonDataStrTable.GetString("C_35_45"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_40_50, CommonDataStrTable.GetString("C_40_50"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_45_55, CommonDataStrTable.GetString("C_45_55"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_50_60, CommonDataStrTable.GetString("C_50_60"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_55_67, CommonDataStrTable.GetString("C_55_67"));
        m_list.Add(NA_FP_Material_Beton_Enum.C_60_75, CommonDataStrTable.GetString("C_60_75"));

    }


    /// <summary>
    /// Gibt die Stringliste zurück
    /// </summary>
    /// <returns></returns>
    public static Hashtable GetList()
    {
        // Shared static table, null before the first constructor call. To get the name for an int
        // from GetIndexList, cast the int back to NA_FP_Material_Beton_Enum first, because a boxed
        // int key does not match a boxed enum key.
        return m_list;
    }


    /// <summary>
    /// Gibt die Enumindexliste zurück
    /// </summary>
    /// <returns></returns>
    public static int[] GetIndexList(NA_FP_Norm_Enum norm)
    {
        // Returns the array itself, so a caller that changes an element changes the filter for
        // every later caller.
        switch (norm)
        {
            case NA_FP_Norm_Enum.DIN_1045:   return list_norm1;
            case NA_FP_Norm_Enum.DIN_1045_1: return list_norm2;
            case NA_FP_Norm_Enum.B_4700:     return list_norm3;
            case NA_FP_Norm_Enum.EC2:        return list_norm4;
        }
        // Any norm not named above gives null, not an empty array, so callers must check for null.
        return null;
    }

    /// <summary>
    /// Gibt true zurück, wenn value in der Liste vorhanden ist
    /// </summary>
    /// <param name="norm"></param>
    /// <param name="value"></param>
    /// <returns></returns>
    public static bool IsValueInList(NA_FP_Norm_Enum norm, NA_FP_Material_Beton_Enum value)
    {
        // Unlike GetIndexList, this falls back to an empty array for an unknown norm, so the
        // result is false instead of null.
        int[] lookup_list = null;
        switch (norm)
        {
            case NA_FP_Norm_Enum.DIN_1045:   lookup_list = list_norm1; break;
            case NA_FP_Norm_Enum.DIN_1045_1: lookup_list = list_norm2; break;
            case NA_FP_Norm_Enum.B_4700:     lookup_list = list_norm3; break;
            case NA_FP_Norm_Enum.EC2:        lookup_list = list_norm4; break;
            default:                         lookup_list = new int[0]; break;
        }

        // lookup
        for (int i = 0; i < lookup_list.Length; i++)
        {
            // Linear search over at most 14 entries. Example: norm DIN_1045 with value B_20 checks
            // B_15, B_25, B_35, B_45 and B_55, finds no match and returns false. With B_4700 the
            // same value is in list_norm3, so the result is true.
            if (lookup_list[i] == (int)value)
                return true;
        }
        // Also the result for an empty array, which means an unknown norm.
        return false;
  }
} // end class
#endregion

#region Betonstahl
/// <summary>
/// Enthält die Liste der Betonstahl-Werkstoffe (diverse Stahlgüten)
/// </summary>
public class NA_FP_Material_Betonstahl_List
{
    /// <summary>
    /// Same layout as the concrete list: one full display table and one int array per norm, all
    /// static.
    /// </summary>
    private static Hashtable m_list;
    private static int[] list_norm1;
    private static int[] list_norm2;
    private static int[] list_norm3;
    private static int[] list_norm4;
 
    /// <summary>
    /// Overwrites all five static fields on each call; before the first call, GetList and
    /// GetIndexList return null.
    /// </summary>
    public NA_FP_Material_Betonstahl_List()
    {
        // List init.
        list_norm1 = new int[] { (int)NA_FP_Material_Betonstahl_Enum.Bst_1,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_3,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_4};

        // DIN_1045_1 offers six grades; none of them appears in another norm's array.
        list_norm2 = new int[] { (int)NA_FP_Material_Betonstahl_Enum.Bst_420_SA,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_500_SA,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_500_MA,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_500_SB,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_500_MB,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_450_SE};

        // B_4700 offers five grades, Bst_220 through Bst_600.
        list_norm3 = new int[] { (int)NA_FP_Material_Betonstahl_Enum.Bst_220,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_420,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_500,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_550,
                                 (int)NA_FP_Material_Betonstahl_Enum.Bst_600};

        // EC2 offers the four FeB grades.
        list_norm4 = new int[] { (int)NA_FP_Material_Betonstahl_Enum.FeB22k,
                                 (int)NA_FP_Material_Betonstahl_Enum.FeB32k,
                                 (int)NA_FP_Material_Betonstahl_Enum.FeB38k,
                                 (int)NA_FP_Material_Betonstahl_Enum.FeB44k};

        // alle Betonstahlsorten (wichtig: Speicherung erfolgt über Hashtable.Count)
        m_list = new Hashtable();
        // 18 keys in all, and each one belongs to exactly one norm array (3 + 6 + 5 + 4). No
        // reinforcing steel grade is shared between norms, unlike the concrete grades.
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_1,     CommonDataStrTable.GetString("Bst_1"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_3,     CommonDataStrTable.GetString("Bst_3"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_4,     CommonDataStrTable.GetString("Bst_4"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_420_SA,CommonDataStrTable.GetString("Bst_420_SA"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_500_SA,CommonDataStrTable.GetString("Bst_500_SA"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_500_MA,CommonDataStrTable.GetString("Bst_500_MA"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_500_SB,CommonDataStrTable.GetString("Bst_500_SB"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_500_MB,CommonDataStrTable.GetString("Bst_500_MB"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_450_SE,CommonDataStrTable.GetString("Bst_450_SE"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_220,   CommonDataStrTable.GetString("Bst_220"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_420,   CommonDataStrTable.GetString("Bst_420"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_500,   CommonDataStrTable.GetString("Bst_500"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_550,   CommonDataStrTable.GetString("Bst_550"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.Bst_600,   CommonDataStrTable.GetString("Bst_600"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.FeB22k,    CommonDataStrTable.GetString("FeB22k"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.FeB32k,    CommonDataStrTable.GetString("FeB32k"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.FeB38k,    CommonDataStrTable.GetString("FeB38k"));
        m_list.Add(NA_FP_Material_Betonstahl_Enum.FeB44k,    CommonDataStrTable.GetString("FeB44k"));
    }


    /// <summary>
    /// Gibt die DP-Liste zurück
    /// </summary>
    /// <returns></returns>
    public static Hashtable GetList()
    {
        // Shared table, null before construction; look it up with NA_FP_Material_Betonstahl_Enum
        // keys, not ints.
        return m_list;
    }


    /// <summary>
    /// Gibt die Enumindexliste zurück
    /// </summary>
    /// <returns></returns>
    public static int[] GetIndexList(NA_FP_Norm_Enum norm)
    {
        // Same mapping of norms to arrays as in the concrete list, and the same rule that an
        // unknown norm gives null.
        switch (norm)
        {
            case NA_FP_Norm_Enum.DIN_1045:   return list_norm1;
            case NA_FP_Norm_Enum.DIN_1045_1: return list_norm2;
            case NA_FP_Norm_Enum.B_4700:     return list_norm3;
            case NA_FP_Norm_Enum.EC2:        return list_norm4;
        }
        return null;
    }

    /// <summary>
    /// Gibt true zurück, wenn value in der Liste vorhanden ist
    /// </summary>
    /// <param name="norm"></param>
    /// <param name="value"></param>
    /// <returns></returns>
    public static bool IsValueInList(NA_FP_Norm_Enum norm, NA_FP_Material_Betonstahl_Enum value)
    {
        // An unknown norm becomes an empty array here, so the method returns false and never
        // throws for it.
        int[] lookup_list = null;
        switch (norm)
        {
            case NA_FP_Norm_Enum.DIN_1045:   lookup_list = list_norm1; break;
            case NA_FP_Norm_Enum.DIN_1045_1: lookup_list = list_norm2; break;
            case NA_FP_Norm_Enum.B_4700:     lookup_list = list_norm3; break;
            case NA_FP_Norm_Enum.EC2:        lookup_list = list_norm4; break;
            default:                         lookup_list = new int[0]; break;
        }

        // lookup
        for (int i = 0; i < lookup_list.Length; i++)
        {
            // Example: Bst_500 with norm B_4700 is found in list_norm3 and returns true; the same
            // value with DIN_1045_1 returns false, because that array holds only the suffixed 500
            // grades.
            if (lookup_list[i] == (int)value)
                return true;
        }
        return false;
    }
} // end class
#endregion

#region Stahl
/// <summary>
/// Enthält die Liste der Baustähle
/// </summary>
public class NA_FP_Material_Stahl_List
{
   /// <summary>
   /// Has no per-norm arrays, so all four grades are offered whatever the norm is.
   /// </summary>
   private static Hashtable m_list;

   /// <summary>
   /// Replaces the static table on every construction.
   /// </summary>
   public NA_FP_Material_Stahl_List()
   {
      // alle Stahlsorten (wichtig: Speicherung erfolgt über Hashtable.Count)        
      m_list = new Hashtable();
      m_list.Add(NA_FP_Material_Stahl_Enum.S_235,  CommonDataStrTable.GetString("S_235"));
      m_list.Add(NA_FP_Material_Stahl_Enum.S_335,  CommonDataStrTable.GetString("S_335"));
      m_list.Add(NA_FP_Material_Stahl_Enum.StE_460,CommonDataStrTable.GetString("StE_460"));
      m_list.Add(NA_FP_Material_Stahl_Enum.StE_690,CommonDataStrTable.GetString("StE_690"));
   }

   /// <summary>
   /// Gibt die DP-Liste zurück
   /// </summary>
   /// <returns></returns>
   public static Hashtable GetList()
   {
      // Shared static table, null until an instance has been built.
      return m_list;
   }
} // end class
#endregion

#region Holz
/// <summary>
/// Enthält die Liste mit den Normen im Holzbau
/// </summary>
public class NA_FP_Material_HolzNorm_List
{
   /// <summary>
   /// Two wood norms, keyed by NA_FP_Material_HolzNorm_Enum; the chosen one selects the array in
   /// NA_FP_Material_HolzTyp_List.GetIndexList.
   /// </summary>
   private static Hashtable m_list;

   /// <summary>
   /// Replaces the static table on every construction.
   /// </summary>
   public NA_FP_Material_HolzNorm_List()
   {
    // alle Holznormen (wichtig: Speicherung erfolgt über Hashtable.Count)
    m_list = new Hashtable();
    m_list.Add(NA_FP_Material_HolzNorm_Enum.DIN_1052,   CommonDataStrTable.GetString("DIN_1052"));
    m_list.Add(NA_FP_Material_HolzNorm_Enum.DIN_1052_A1,CommonDataStrTable.GetString("DIN_1052_A1"));
    }

   /// <summary>
   /// Gibt die DP-Liste zurück
   /// </summary>
   /// <returns></returns>
   public static Hashtable GetList()
   {
      // Shared static table, null until an instance has been built.
      return m_list;
   }
} // end class


/// <summary>
/// Enthält die Liste der Holzbaustoffe
/// </summary>
public class NA_FP_Material_HolzTyp_List
{
    /// <summary>
    /// Full table of 22 wood grades; the two arrays below filter it by wood norm.
    /// </summary>
    private static Hashtable m_list;
    private static int[] list_norm1;
    private static int[] list_norm2;

    /// <summary>
    /// Builds both arrays and then the full table; all are static and replaced on each call.
    /// </summary>
    public NA_FP_Material_HolzTyp_List()
    {
        // Indexlist init.
        list_norm1 = new int[] { (int)NA_FP_Material_HolzTyp_Enum.NH_I,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_II,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_III,
                                 (int)NA_FP_Material_HolzTyp_Enum.BSH_I,
                                 (int)NA_FP_Material_HolzTyp_Enum.BSH_II,
                                 (int)NA_FP_Material_HolzTyp_Enum.LH_A,
                                 (int)NA_FP_Material_HolzTyp_Enum.LH_B,
                                 (int)NA_FP_Material_HolzTyp_Enum.LH_C};

        // For DIN_1052_A1, the wood norm CommonData starts with; 17 entries. LH_A, LH_B and LH_C
        // are the only grades that also appear in list_norm1, so 8 + 17 - 3 = 22 distinct keys.
        list_norm2 = new int[] { (int)NA_FP_Material_HolzTyp_Enum.LH_A,
                                 (int)NA_FP_Material_HolzTyp_Enum.LH_B,
                                 (int)NA_FP_Material_HolzTyp_Enum.LH_C,
                                 (int)NA_FP_Material_HolzTyp_Enum.HH_S_7,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_S_10,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_S_13,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_MS_7,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_MS_10,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_MS_13,
                                 (int)NA_FP_Material_HolzTyp_Enum.NH_MS_17,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_11,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_14,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_16,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_18,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_14e,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_16e,
                                 (int)NA_FP_Material_HolzTyp_Enum.BS_18e};

        // alle Holzarten (wichtig: Speicherung erfolgt über Hashtable.Count)
        m_list = new Hashtable();
        // Every value in either array must have an entry here so that it can be shown by name.
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_I,    CommonDataStrTable.GetString("NH_I"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_II,   CommonDataStrTable.GetString("NH_II"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_III,  CommonDataStrTable.GetString("NH_III"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BSH_I,   CommonDataStrTable.GetString("BSH_I"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BSH_II,  CommonDataStrTable.GetString("BSH_II"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.LH_A,    CommonDataStrTable.GetString("LH_A"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.LH_B,    CommonDataStrTable.GetString("LH_B"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.LH_C,    CommonDataStrTable.GetString("LH_C"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.HH_S_7,  CommonDataStrTable.GetString("HH_S_7"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_S_10, CommonDataStrTable.GetString("NH_S_10"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_S_13, CommonDataStrTable.GetString("NH_S_13"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_MS_7, CommonDataStrTable.GetString("NH_MS_7"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_MS_10,CommonDataStrTable.GetString("NH_MS_10"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_MS_13,CommonDataStrTable.GetString("NH_MS_13"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.NH_MS_17,CommonDataStrTable.GetString("NH_MS_17"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_11,   CommonDataStrTable.GetString("BS_11"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_14,   CommonDataStrTable.GetString("BS_14"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_16,   CommonDataStrTable.GetString("BS_16"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_18,   CommonDataStrTable.GetString("BS_18"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_14e,  CommonDataStrTable.GetString("BS_14e"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_16e,  CommonDataStrTable.GetString("BS_16e"));
        m_list.Add(NA_FP_Material_HolzTyp_Enum.BS_18e,  CommonDataStrTable.GetString("BS_18e"));
    }


    /// <summary>
    /// Gibt die DP-Liste zurück
    /// </summary>
    /// <returns></returns>
    public static Hashtable GetList()
    {
        // Look entries up with NA_FP_Material_HolzTyp_Enum keys; an int taken from an index array
        // has to be cast back to that enum first.
        return m_list;
    }


    /// <summary>
    /// Gibt die Enumindexliste zurück
    /// </summary>
    /// <returns></returns>
    public static int[] GetIndexList(NA_FP_Material_HolzNorm_Enum norm)
    {
        // Chooses by wood norm, not by NA_FP_Norm_Enum, so the concrete norm has no effect on this
        // filter.
        switch (norm)
        {
            case NA_FP_Material_HolzNorm_Enum.DIN_1052:    return list_norm1;
            case NA_FP_Material_HolzNorm_Enum.DIN_1052_A1: return list_norm2;
        }
        // Gives null for any other wood norm value.
        return null;
    }
} // end class
#endregion

#region Mauerwerk
/// <summary>
/// Enthält die MW-Typen
/// </summary>
public class NA_FP_Material_MwTyp_List
{
   /// <summary>
   /// Two masonry types, Rezept and nachEignung; the selected one is passed to
   /// NA_FP_Material_MwArt_List.GetIndexList.
   /// </summary>
   private static Hashtable m_list;

   /// <summary>
   /// Replaces the static table on every construction.
   /// </summary>
   public NA_FP_Material_MwTyp_List()
   {
      // MW-Typen
      m_list = new Hashtable();
      m_list.Add(NA_FP_Material_MwTyp_Enum.Rezept,     CommonDataStrTable.GetString("Rezept"));
      m_list.Add(NA_FP_Material_MwTyp_Enum.nachEignung,CommonDataStrTable.GetString("nachEignung"));
   }
        

   /// <summary>
   /// Gibt die DP-Liste zurück
   /// </summary>
   /// <returns></returns>
   public static Hashtable GetList()
   {
      // Shared static table, null until an instance has been built.
      return m_list;
   }
} // end class

/// <summary>
/// Enthält die MW-Bausteine-Arten
/// </summary>
public class NA_FP_Material_MwArt_List
{
    /// <summary>
    /// Six masonry unit kinds; list_typ2 holds all six, in the same sequence as they are added to
    /// the table.
    /// </summary>
    private static Hashtable m_list;
    private static int[] list_typ2;

    /// <summary>
    /// Replaces the array and the table on every construction.
    /// </summary>
    public NA_FP_Material_MwArt_List()
    {
        // Indexlist init.
        list_typ2  = new int[] { (int)NA_FP_Material_MwArt_Enum.Mauerziegel,
                                 (int)NA_FP_Material_MwArt_Enum.Kalksandsteine,
                                 (int)NA_FP_Material_MwArt_Enum.Porenbetonsteine,
                                 (int)NA_FP_Material_MwArt_Enum.Leichtbetonsteine,
                                 (int)NA_FP_Material_MwArt_Enum.Normalbetonsteine,
                                 (int)NA_FP_Material_MwArt_Enum.Huettensteine};

        // alle Mauerwerkssteinarten (wichtig: Speicherung erfolgt über Hashtable.Count)
        m_list = new Hashtable();
        m_list.Add(NA_FP_Material_MwArt_Enum.Mauerziegel,       CommonDataStrTable.GetString("Mauerziegel"));
        m_list.Add(NA_FP_Material_MwArt_Enum.Kalksandsteine,    CommonDataStrTable.GetString("Kalksandsteine"));
        m_list.Add(NA_FP_Material_MwArt_Enum.Porenbetonsteine,  CommonDataStrTable.GetString("Porenbetonsteine"));
        m_list.Add(NA_FP_Material_MwArt_Enum.Leichtbetonsteine, CommonDataStrTable.GetString("Leichtbetonsteine"));
        m_list.Add(NA_FP_Material_MwArt_Enum.Normalbetonsteine, CommonDataStrTable.GetString("Normalbetonsteine"));
        m_list.Add(NA_FP_Material_MwArt_Enum.Huettensteine,     CommonDataStrTable.GetString("Huettensteine"));
    }


    /// <summary>
    /// Gibt die MwArten-Liste zurück
    /// </summary>
    /// <returns></returns>
    public static Hashtable GetList()
    {
        // Shared static table; look entries up with NA_FP_Material_MwArt_Enum keys.
        return m_list;
    }


    /// <summary>
    /// Gibt die Enumindexliste zurück
    /// </summary>
    /// <returns></returns>
    public static int[] GetIndexList(NA_FP_Material_MwTyp_Enum typ)
    {
        // Both masonry types map to the same array, so the type does not change which kinds are
        // offered. Both calls return one shared array instance.
        switch (typ)
        {
            case NA_FP_Material_MwTyp_Enum.Rezept:      return list_typ2;
            case NA_FP_Material_MwTyp_Enum.nachEignung: return list_typ2;
        }
        // Gives null for any other type value.
        return null;
    }
} // end class
#endregion


#endregion
} // end namespace
