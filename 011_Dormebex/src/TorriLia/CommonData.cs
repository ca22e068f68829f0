using System;
using System.Reflection;
using Dormebex.Collection;

// Resourcen
using Dormebex.Resource;

namespace Dormebex.NemAll_FemPlatte
{

/// <summary>
/// Zuammenfassung von CommonData
/// </summary>
public class CommonData
{
   /// <summary>
   /// Instance fields only keep the list objects alive. Each list class stores its data in static
   /// fields, so those lists are only filled once this constructor has run.
   /// </summary>
   private CommonDataStrTable m_commondatastrtable;
   private NA_FP_Norm_List m_normlist2;
   private NA_FP_Stuetze_Form_List m_stuetze_form_list;
   private NA_FP_Unterzug_Art_List m_unterzug_art_list;
   private NA_FP_Bruestung_Art_List m_bruestung_art_list;
   private NA_FP_Bewehrung_Lage_List m_bewehrung_lage_list;
   private NA_FP_Bewehrung_Art_List m_bewehrung_art_list;
   private NA_FP_Netz_Erg_List m_netz_erg_list;
   private NA_FP_Material_Type_List m_material_type_list;
   private NA_FP_Material_Beton_List m_material_beton_list;
   private NA_FP_Material_Betonstahl_List m_material_betonstahl_list;
   private NA_FP_Material_Stahl_List m_material_stahl_list;
   private NA_FP_Material_HolzNorm_List m_material_holznorm_list;
   private NA_FP_Material_HolzTyp_List m_material_holztyp_list;
   private NA_FP_Material_MwTyp_List m_material_mwtyp_list;
   private NA_FP_Material_MwArt_List m_material_mwart_list;
   private NA_FP_Material_MwSorte_List m_material_mwsorte_list;
   private NA_FP_Material_MwFestigkeit_List m_material_mwfestigkeit_list;
   private NA_FP_Material_MwMFestigkeit_List m_material_mwmfestigkeit_list;
   private NA_FP_Material_MwRohdichte_List m_material_mwrohdichte_list;
   private NA_FP_Material_MwMoertel_List m_material_mwmoertel_list;
   private NA_FP_Lagerb_Count_List m_lagerb_count_list;
   private NA_FP_Lagerb_Count_List_NoCompute m_lagerb_count_list1;
   // Material-Daten
   private static Material_Data m_materialcol;
   /// <summary>
   /// Highest material ID handed out so far. SetNewIDsForMaterials counts up from it, so it must
   /// not drop below an ID that is already in use.
   /// </summary>
   private static int m_material_lastID;
   private Colors m_colors;
   // Statische Klassenvariablen
   private static NA_FP_Norm_Enum               m_actual_norm;
   private static NA_FP_Material_HolzNorm_Enum  m_actual_holznorm;
   private static NA_FP_Material_MwTyp_Enum     m_actual_mwtyp;
   private static NA_FP_Material_MwArt_Enum     m_actual_mwart;
   private static NA_FP_Material_MwSorte_Enum   m_actual_mwsorte;
   private static NA_FP_Material_MwFestigkeit_Enum m_actual_mwstfk;
   /// <summary>
   /// Raised by property-page code to signal changed common data. The constructor resets it to
   /// false.
   /// </summary>
   private static bool m_commondata_changed;
   // Konsolen-Handle für die Materialverwaltung
   public static Console exchange_material;
   // Properties
   public static bool EnableMaterialUpdate;
   private static int m_HighlightPointIndex;
   private static bool m_labels;

   // EnablePGDatachanges
   public static bool EnablePGDataChange;
   // Help
   public static int ActualHelpID;
 
   /// <summary>
   /// Creates all selection lists and the material collection, then resets all shared static state
   /// to its defaults. The list classes write their static tables here, so a second instance
   /// rebuilds those tables and the material collection from scratch.
   /// </summary>
   public CommonData()
   {
      // Liste der dlc-Dateinamen und Stringtabelle 
      m_commondatastrtable = new CommonDataStrTable();
      // Liste der Normen
      m_normlist2 = new NA_FP_Norm_List();
      // Liste der Stützeformen
      m_stuetze_form_list = new NA_FP_Stuetze_Form_List();
      // Liste der Unterzugarten
      m_unterzug_art_list = new NA_FP_Unterzug_Art_List();
      // Liste der Balkonbrüstungsarten
      m_bruestung_art_list = new NA_FP_Bruestung_Art_List();
      // Liste der Bewehrungslagen
      m_bewehrung_lage_list = new NA_FP_Bewehrung_Lage_List();
      // Liste der Bewehrungsarten
      m_bewehrung_art_list = new NA_FP_Bewehrung_Art_List();
      // Liste der Ergebnisarten
      m_netz_erg_list = new NA_FP_Netz_Erg_List();
      // Liste der Baustoffarten
      m_material_type_list = new NA_FP_Material_Type_List();
      // Liste der Betonarten
      m_material_beton_list = new NA_FP_Material_Beton_List();
      // Liste der Betonstahlarten
      m_material_betonstahl_list = new NA_FP_Material_Betonstahl_List();
      // Liste der Stahlarten
      m_material_stahl_list = new NA_FP_Material_Stahl_List();
      // Liste der Holz-Normen
      m_material_holznorm_list = new NA_FP_Material_HolzNorm_List();
      // Liste der Holzarten
      m_material_holztyp_list = new NA_FP_Material_HolzTyp_List();
      // Liste der Mauerwerkstypen
      m_material_mwtyp_list = new NA_FP_Material_MwTyp_List();
      // Liste der Mauerwerksbausteinarten
      m_material_mwart_list = new NA_FP_Material_MwArt_List();
      // Liste der Mauerwerksbausteinsorten
      m_material_mwsorte_list = new NA_FP_Material_MwSorte_List();
      // Liste der Mauerwerkssteinfestigkeiten
      m_material_mwfestigkeit_list = new NA_FP_Material_MwFestigkeit_List();
      // Liste der Mauerwerksmörtelfestigkeiten
      m_material_mwmfestigkeit_list = new NA_FP_Material_MwMFestigkeit_List();
      // Liste der Mauerwerkssteinrohdichten
      m_material_mwrohdichte_list = new NA_FP_Material_MwRohdichte_List();
      // Liste der Mauerwerksmörtelarten
      m_material_mwmoertel_list = new NA_FP_Material_MwMoertel_List();
      // Liste der Lagerbedingungen
      m_lagerb_count_list = new NA_FP_Lagerb_Count_List();
      // Liste der Lagerbedingungen (ohne Berechnung)
      m_lagerb_count_list1 = new NA_FP_Lagerb_Count_List_NoCompute();
 
      // Material-Daten
      Dormebex.Resource.NemStringTable tmp_strtable = new Dormebex.Resource.NemStringTable((Assembly.GetExecutingAssembly()), "FemPlatte_Material");
      // The ID counter is reset before InitMaterials runs. Materials loaded there with MatID 0 are
      // therefore numbered from 1 when SetNewIDsForMaterials is called later.
      m_material_lastID     = 0;
      // The string table created just above supplies the console title and is also passed on to
      // the collection. It must exist before this call.
      m_materialcol  = new Material_Data(typeof(Console),
                                          "Config.Net\\TorriLia",
			                "\\Svg_Config.xml",
                                        "FemPlatte\\MaterialCon",
                                        tmp_strtable.GetString("MaterialConsoleTitle"),
                                        tmp_strtable,
                                        true);
      // Materials are initialised only after the collection object is fully built. The default
      // selections below are set afterwards, so InitMaterials sees the values left from any
      // earlier instance.
      m_materialcol.InitMaterials();
      // Initialisieren
      Lastfalls.InitLastfalls();
      // colors
      m_colors = new Colors();
      // statische Variablen
      m_actual_norm = NA_FP_Norm_Enum.DIN_1045_1;
      // Default timber code. It selects the DIN_1052_A1 index list in
      // NA_FP_Material_HolzTyp_List.GetIndexList.
      m_actual_holznorm = NA_FP_Material_HolzNorm_Enum.DIN_1052_A1;
      // Default masonry selections. Mauerziegel is contained in the MwArt index list that both
      // MwTyp values return.
      m_actual_mwtyp = NA_FP_Material_MwTyp_Enum.Rezept;
      m_actual_mwart = NA_FP_Material_MwArt_Enum.Mauerziegel;
      m_actual_mwsorte = NA_FP_Material_MwSorte_Enum.MZ;
      m_actual_mwstfk = NA_FP_Material_MwFestigkeit_Enum.F_2;
      m_commondata_changed = false;
   
      // Materialdaten
      exchange_material = new Console();
      // Eigenschaftsseite-Änderung
      EnableMaterialUpdate = false;     

      // index to list
      m_HighlightPointIndex = 0;

      // labels
      m_labels = true;
 
      // EnablePGDataChange
      EnablePGDataChange = true;

      // help
      ActualHelpID = 0;
   }


   /// <summary>
   /// Getter/Setter für m_materialcol
   /// </summary>
   public static Material_Data Material_Collection {
      // Returned typed as the base Collection_Data. Callers such as SetNewIDsForMaterials cast it
      // back to Material_Data, which the setter guarantees.
      get { return m_materialcol; }
      set {
         // Any other Collection_Data is wrapped in a new Material_Data, so the stored object is
         // always a Material_Data. The caller's instance is only kept when it already has that
         // type.
         if (value is Material_Data) m_materialcol = (Material_Data) value;
         else m_materialcol = new Material_Data(value);
      }
   }


   /// <summary>
   /// Getter/Setter für m_material_lastID
   /// </summary>
   public static int Material_LastID{
      // The setter takes any value. Setting it lower than an existing MatID lets
      // SetNewIDsForMaterials hand out duplicate IDs.
      get { return m_material_lastID; }
      set { m_material_lastID = value; }
   }


   /// <summary>
   /// Getter/Setter für m_actual_norm
   /// </summary>
   public static NA_FP_Norm_Enum Actual_Norm{
      // Drives which grade index lists the concrete and rebar list classes return.
      get { return m_actual_norm; }
      set { m_actual_norm = value; }
   }


   /// <summary>
   /// Getter/Setter für m_actual_holznorm
   /// </summary>
   public static NA_FP_Material_HolzNorm_Enum Actual_HolzNorm{
      get { return m_actual_holznorm; }
      set { m_actual_holznorm = value; }
   }
 

   /// <summary>
   /// Getter/Setter für m_actual_mwtyp
   /// </summary>
   public static NA_FP_Material_MwTyp_Enum Actual_MwTyp{
      get { return m_actual_mwtyp; }
      set { m_actual_mwtyp = value; }
   }


   /// <summary>
   /// Getter/Setter für m_actual_mwart
   /// </summary>
   public static NA_FP_Material_MwArt_Enum Actual_MwArt{
      get { return m_actual_mwart; }
      set { m_actual_mwart = value; }
   }


   /// <summary>
   /// Getter/Setter für m_actual_mwsorte
   /// </summary>
   public static NA_FP_Material_MwSorte_Enum Actual_MwSorte{
      get { return m_actual_mwsorte; }
      set { m_actual_mwsorte = value; }
   }


   /// <summary>
   /// Getter/Setter für m_actual_mwstfk
   /// </summary>
   public static NA_FP_Material_MwFestigkeit_Enum Actual_MwStFk
   {
      get { return m_actual_mwstfk; }
      set { m_actual_mwstfk = value; }
   }
   
   
   /// <summary>
   /// Getter/Setter für m_commondata_changed (Änderung für H_EigenschaftsseiteUC)
   /// </summary>
   public static bool CommonDataChanged{
      get { return m_commondata_changed; }
      set { m_commondata_changed = value; }
   }


   /// <summary>
   /// Getter/Setter für m_HighlightPointIndex (gibt an welcher Lagerbedingungspunkt in der Draw-Klasse hervorgehoben werden soll)
   /// </summary>
   public static int HighlightPointIndex{
      // Index into the support-condition points. It is reset to 0 by the constructor, and no range
      // check is done here.
      get { return m_HighlightPointIndex; }
      set { m_HighlightPointIndex = value; }
   }


   /// <summary>
   /// Getter/Setter für exchange_material
   /// </summary>
   public static Console ExchangeMaterial
   {
      // Same static field as the public exchange_material, so both names read and write one
      // console.
      get { return exchange_material; }
      set { exchange_material = value; }
   }


   /// <summary>
   /// Getter/Setter für m_labels (gibt an ob Labels gezeichnet werden sollen oder nicht)
   /// </summary>
   public static bool Labels{
      // True by default, which means labels are drawn.
      get { return m_labels; }
      set { m_labels = value; }
   }

   /// <summary>
   /// Erzeugt neue ID's für die CommonData-Materialdaten
   /// </summary>
   public static void SetNewIDsForMaterials()
   {
       // Neue ID's für die Materialien setzen
       for (int i = 0; i < ((Material_Data)Material_Collection).Collection.Count; i++)
       {
           // Only materials still carrying MatID 0 get a new ID; existing IDs are left untouched.
           // The pre-increment makes the first new ID LastID + 1. Example: with LastID 5 and two
           // materials at 0, they get 6 and 7, and LastID ends at 7. An item that is not a Console
           // throws InvalidCastException. An empty collection changes nothing.
           if (((Console)((Material_Data)Material_Collection).Collection[i]).MatID == 0)
               ((Console)((Material_Data)Material_Collection).Collection[i]).MatID = ++Material_LastID; 
       }
   }


} // end class

} // end namespace
