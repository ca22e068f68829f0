/*
 * Holds the material values of one FEM plate material and controls which of them a property grid
 * shows or lets the user edit. The selection setters (norm, material type, concrete, steel, timber
 * and masonry options) store a choice and then call UpdateMaterialkennwerte. That method puts a
 * copy of this object into CommonData.ExchangeMaterial, raises ConsoleParamsChangedEvent, sends a
 * numbered function message and copies the numeric values back from the exchange object. Grid
 * flags live in PropertyCommands: both constructors register them by name, and the MaterialType,
 * Norm, MwTyp, MaterialUsed and LastBeton setters switch them later. Several choices are also
 * written to CommonData fields, and any effective change sets CommonData.CommonDataChanged.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.Resource;
using Dormebex.DordaVik.PG_Data;
using Dormebex.Interfaces;
using Dormebex.TypeConverters;


namespace Dormebex.NemAll_FemPlatte
{
  /// <summary>
  /// Materialkennwerte bei FEM-Platte
  /// </summary>
  [GlobalizedType(BaseName = "FemPlatte_Material", Properties_Sort = true)]
  public class Console : PG_BaseClass
  {
    #region Interne Felder

    /// <summary>
    /// Written only through MaterialUsed, which also switches the read-only state of MaterialType
    /// in the grid; the copy constructor resets it to false instead of copying it.
    /// </summary>
    bool m_used;            // Ist/Wird das Material auf der Zeichenfläche (des Modells) verwendet
    bool m_lastbeton;       // Wird das letzte Beton-Material mit der Norm auf der Zeichenfläche verwendet
    /// <summary>
    /// Exposed through MatID; both constructors set it to 0, so a material made with the copy
    /// constructor must get its own ID assigned afterwards.
    /// </summary>
    int  m_matID;

    // Alle Felder
    NA_FP_Norm_Enum          m_norm;
    String                   m_name;
    NA_FP_Material_Type_Enum m_material_type;
    /// <summary>
    /// Backs both Beton and Beton2. The two grid entries show the same value under different names,
    /// and the current norm decides which entry is visible.
    /// </summary>
    NA_FP_Material_Beton_Enum m_beton;
    NA_FP_Material_Betonstahl_Enum m_betonstahl;
    /// <summary>
    /// Read by the MaterialType setter and the copy constructor to unlock Emodul1 and show Emodul2
    /// and Richtwinkel for reinforced concrete; its own setter changes no grid flags.
    /// </summary>
    bool                          m_orthotropic;
    NA_FP_Material_Stahl_Enum m_stahl;

    NA_FP_Material_HolzNorm_Enum m_holznorm;
    NA_FP_Material_HolzTyp_Enum m_holztype;

    NA_FP_Material_MwTyp_Enum m_mwtyp;
    NA_FP_Material_MwArt_Enum m_mwart;
    NA_FP_Material_MwSorte_Enum m_mwsorte;
    NA_FP_Material_MwFestigkeit_Enum m_mwfestigkeit;
    NA_FP_Material_MwMFestigkeit_Enum m_mwmfestigkeit;
    NA_FP_Material_MwRohdichte_Enum m_mwrohdichte;
    NA_FP_Material_MwMoertel_Enum m_mwmortelg;

    /// <summary>
    /// These numeric values are what UpdateMaterialkennwerte refreshes from
    /// CommonData.ExchangeMaterial and what ZeroMaterialkennwerteValues tests; every one starts at
    /// 0.0.
    /// </summary>
    double   m_emodul1 = 0.0;
    double   m_emodul2 = 0.0;
    double   m_smodul1 = 0.0;
    double   m_smodul2 = 0.0;
    double   m_querdehn1 = 0.0;
    double   m_querdehn2 = 0.0;
    double   m_sgewicht = 0.0;
    double   m_tempkoef1 = 0.0;
    double   m_tempkoef2 = 0.0;
    double   m_richtwinkel = 0.0;
    double   m_gam = 0.0;
    
    /// <summary>
    /// Public field rather than a property, so assigning it never sets CommonDataChanged; it is
    /// still copied into the exchange object, read back and included in the zero test.
    /// </summary>
    public double MwSig0 = 0.0;

    /// <summary>
    /// Backing delegate of ConsoleParamsChangedEvent. UpdateMaterialkennwerte invokes it after
    /// filling CommonData.ExchangeMaterial and before sending the function message; the copy
    /// constructor shares it with the copy.
    /// </summary>
    ConsoleParamsChangedDelegate m_paramsChanged;
   
    #endregion

    #region Konstruktoren

    /// <summary>
    /// Konstruktion und Belegung des Containers mit
    /// den Defaultwerten.
    /// </summary>
    public Console()
    {
      m_used          = false;
      m_lastbeton     = false;
      m_matID         = 0;

      // The default is stored, but the Norm property reads and writes CommonData.Actual_Norm, not
      // this field; m_norm is only set here and copied by the copy constructor.
      m_norm          = NA_FP_Norm_Enum.DIN_1045_1;

      // Default-Wert
      NemStringTable messageTable = new NemStringTable   (Assembly.GetExecutingAssembly(), "FemPlatte_Material");
      // The default name comes from the "FemPlatte_Material" string table of this assembly under
      // the key "Default_Material_Name", so it follows the resource language.
      m_name          = messageTable.GetString("Default_Material_Name");

      m_material_type = NA_FP_Material_Type_Enum.Stahlbeton;
      m_beton         = NA_FP_Material_Beton_Enum.C_25_30;
      m_betonstahl    = NA_FP_Material_Betonstahl_Enum.Bst_500_SA;
      m_orthotropic   = false;
      m_stahl         = NA_FP_Material_Stahl_Enum.S_235;

      m_holznorm      = NA_FP_Material_HolzNorm_Enum.DIN_1052_A1;
      m_holztype      = NA_FP_Material_HolzTyp_Enum.NH_S_10;

      m_mwtyp         = NA_FP_Material_MwTyp_Enum.Rezept;
      m_mwart         = NA_FP_Material_MwArt_Enum.Mauerziegel;
      m_mwsorte       = NA_FP_Material_MwSorte_Enum.HLZ;
      m_mwfestigkeit  = NA_FP_Material_MwFestigkeit_Enum.F_4;
      m_mwmfestigkeit = NA_FP_Material_MwMFestigkeit_Enum.MF_1;
      m_mwrohdichte   = NA_FP_Material_MwRohdichte_Enum.R_1_6;
      m_mwmortelg     = NA_FP_Material_MwMoertel_Enum.IIA;   

      m_emodul1	      = 0.0;
      m_emodul2	      = 0.0;
      m_smodul1	      = 0.0;
      m_smodul2	      = 0.0;
      m_querdehn1     = 0.0;
      m_querdehn2     = 0.0;
      m_sgewicht	    = 0.0;
      m_tempkoef1	    = 0.0;
      m_tempkoef2	    = 0.0;
      m_richtwinkel	  = 0.0;
      m_gam           = 0.0;
      MwSig0          = 0.0;

      // Registers a validation rule for Querdehn1 with the bounds 0.0 and 0.5; the copy
      // constructor registers the same rule.
      PropertyValidationCommands.Add(new PropertyValidationCommand("Querdehn1", 0.0, 0.5));
     
      // Each PropertyCommand is registered by property name with two flags. The setters below look
      // up these same names to switch Visible and ReadOnly, so every name they use must be
      // registered here first.
      PropertyCommands.Add(new PropertyCommand("MaterialType",    true,  false));

      // Beton and Beton2 edit the same field. Under DIN_1045_1 only the Beton entry starts
      // visible, and under any other norm only Beton2, matching what the Norm setter does later.
      if (CommonData.Actual_Norm == NA_FP_Norm_Enum.DIN_1045_1)
      {
        PropertyCommands.Add(new PropertyCommand ("Beton",          true,  false));
        PropertyCommands.Add(new PropertyCommand("Beton2",         false, false));
      }
      else
      {
        PropertyCommands.Add(new PropertyCommand ("Beton",         false, false));
        PropertyCommands.Add(new PropertyCommand("Beton2",          true, false)); 
      }

      PropertyCommands.Add(new PropertyCommand("Norm",            true,  false));
      PropertyCommands.Add(new PropertyCommand("Betonstahl",      true,  false));
      PropertyCommands.Add(new PropertyCommand("Orthotropic",     true,  false));
      PropertyCommands.Add(new PropertyCommand("HolzNorm",       false,  false));
      PropertyCommands.Add(new PropertyCommand("HolzType",       false,  false));

      PropertyCommands.Add(new PropertyCommand("Stahl",          false,  false));

      PropertyCommands.Add(new PropertyCommand("MwTyp",          false,  false));
      PropertyCommands.Add(new PropertyCommand("MwArt",          false,  false));
      PropertyCommands.Add(new PropertyCommand("MwFestigkeit",   false,  false));
      PropertyCommands.Add(new PropertyCommand("MwMFestigkeit",  false,  false));
      PropertyCommands.Add(new PropertyCommand("MwMoertel",      false,  false));

      PropertyCommands.Add(new PropertyCommand("Emodul1",         true,  true));
      PropertyCommands.Add(new PropertyCommand("Emodul2",        false,  false));
      PropertyCommands.Add(new PropertyCommand("Smodul1",         true,  true ));
     
      PropertyCommands.Add(new PropertyCommand("Querdehn1",       true,  false));

      PropertyCommands.Add(new PropertyCommand("Sgewicht",        true,  true ));
      PropertyCommands.Add(new PropertyCommand("Richtwinkel",    false,  false));
    }


    /// <summary>
    /// Konstruktion des Materials mit übergebenen
    /// Datensatz.
    /// 
    /// </summary>
    /// <param name="orig_data"></param>
    public Console(Console orig_data)
    {
      // Copies the handler list, so the copy raises the same ConsoleParamsChangedEvent subscribers
      // as the original. UpdateMaterialkennwerte depends on this, because the copy it builds
      // becomes CommonData.ExchangeMaterial.
      m_paramsChanged =  orig_data.m_paramsChanged;

      // Usage state and ID are not copied: a copy starts unused, not marked as last concrete, and
      // with MatID 0.
      m_used          = false;
      m_lastbeton     = false;
      m_matID         = 0;

      m_norm	        = orig_data.m_norm;
      m_name	        = orig_data.m_name;
      m_material_type = orig_data.m_material_type;
      m_beton	        = orig_data.m_beton;
      m_betonstahl	  = orig_data.m_betonstahl;
      m_orthotropic   = orig_data.m_orthotropic;
      m_stahl	        = orig_data.m_stahl;
      m_holznorm      = orig_data.m_holznorm;
      m_holztype      = orig_data.m_holztype;

      m_mwtyp	        = orig_data.m_mwtyp;
      m_mwart	        = orig_data.m_mwart;
      m_mwsorte       = orig_data.m_mwsorte;
      m_mwfestigkeit  = orig_data.m_mwfestigkeit;
      m_mwmfestigkeit = orig_data.m_mwmfestigkeit;
      m_mwrohdichte   = orig_data.m_mwrohdichte;
      m_mwmortelg	    = orig_data.m_mwmortelg; 

      m_emodul1	      = orig_data.m_emodul1;
      m_emodul2	      = orig_data.m_emodul2;
      m_smodul1	      = orig_data.m_smodul1;
      m_smodul2	      = orig_data.m_smodul2;
      m_querdehn1     = orig_data.m_querdehn1;
      m_querdehn2     = orig_data.m_querdehn2;
      m_sgewicht	    = orig_data.m_sgewicht;
      m_tempkoef1	    = orig_data.m_tempkoef1;
      m_tempkoef2	    = orig_data.m_tempkoef2;
      m_richtwinkel	  = orig_data.m_richtwinkel;
      m_gam           = orig_data.m_gam;
      MwSig0          = orig_data.MwSig0;

      PropertyValidationCommands.Add(new PropertyValidationCommand("Querdehn1", 0.0, 0.5));

      // The entries registered before the switch are shared by all types. The switch then
      // registers the remaining names with flags for the copied material type, so the copy opens
      // with the same grid layout the MaterialType setter would produce.
      PropertyCommands.Add(new PropertyCommand("MaterialType",    true,  false));

      PropertyCommands.Add(new PropertyCommand("Emodul1",         true,  true));
      PropertyCommands.Add(new PropertyCommand("Emodul2",        false,  false));

      PropertyCommands.Add(new PropertyCommand("Smodul1",         true,  true ));
      
      PropertyCommands.Add(new PropertyCommand("Richtwinkel",    false,  false));

      PropertyCommands.Add(new PropertyCommand("Sgewicht",        true , false));


      // Unlike the default constructor, which registers the reinforced-concrete layout, this
      // switch chooses the flags from the copied m_material_type.
      switch (m_material_type)
      {
        case NA_FP_Material_Type_Enum.Stahlbeton:

          if (CommonData.Actual_Norm == NA_FP_Norm_Enum.DIN_1045_1)
          {
            PropertyCommands.Add(new PropertyCommand("Beton",         true,  false));
            PropertyCommands.Add(new PropertyCommand("Beton2",       false, false));
          }
          else
          {
            PropertyCommands.Add(new PropertyCommand("Beton",        false, false));
            PropertyCommands.Add(new PropertyCommand("Beton2",        true, false));
          }

          PropertyCommands.Add(new PropertyCommand("Norm",          true,  false));
          PropertyCommands.Add(new PropertyCommand("Betonstahl",    true,  false));
          PropertyCommands.Add(new PropertyCommand("Orthotropic",   true,  false));
          PropertyCommands.Add(new PropertyCommand("HolzNorm",    false,  false));
          PropertyCommands.Add(new PropertyCommand("HolzType",    false,  false));
          PropertyCommands.Add(new PropertyCommand("Stahl",       false,  false));

          PropertyCommands.Add(new PropertyCommand("MwTyp",       false,  false));
          PropertyCommands.Add(new PropertyCommand("MwArt",       false,  false));
          PropertyCommands.Add(new PropertyCommand("MwFestigkeit",false,  false));
          PropertyCommands.Add(new PropertyCommand("MwMFestigkeit",false, false));
          PropertyCommands.Add(new PropertyCommand("MwMoertel",   false,  false));

          PropertyCommands.Add(new PropertyCommand("Sgewicht",      true,  true ));
          PropertyCommands.Add(new PropertyCommand("Querdehn1",     true,  false));


          // Orthotropic reinforced concrete makes Emodul1 editable and shows the second E modulus
          // and the direction angle, matching the Stahlbeton branch of the MaterialType setter.
          if (m_orthotropic)
          {
            PropertyCommands["Emodul1"].ReadOnly = false;
            PropertyCommands["Emodul2"].Visible = true;
            PropertyCommands["Richtwinkel"].Visible = true;
          }
          
          break;
        case NA_FP_Material_Type_Enum.Mauerwerk:
          // Masonry hides every concrete, steel and timber selector and shows MwTyp and MwArt; the
          // strength and mortar entries shown next depend on the masonry type.
          PropertyCommands.Add(new PropertyCommand("Norm", false, false));
          PropertyCommands.Add(new PropertyCommand("Beton", false, false));
          PropertyCommands.Add(new PropertyCommand("Beton2", false, false));
          PropertyCommands.Add(new PropertyCommand("Betonstahl", false, false));
          PropertyCommands.Add(new PropertyCommand("Orthotropic", false, false));
          PropertyCommands.Add(new PropertyCommand("HolzNorm", false, false));
          PropertyCommands.Add(new PropertyCommand("HolzType",      false, false));

          PropertyCommands.Add(new PropertyCommand("Stahl", false, false));

          PropertyCommands.Add(new PropertyCommand("MwTyp",         true,  false));
          PropertyCommands.Add(new PropertyCommand("MwArt",         true,  false));

          PropertyCommands.Add(new PropertyCommand("Querdehn1",     true,  true));

          // Rezept shows MwFestigkeit and MwMoertel; nachEignung shows MwMFestigkeit only, the
          // same split the MwTyp setter applies.
          if (m_mwtyp == NA_FP_Material_MwTyp_Enum.Rezept)
          {
            PropertyCommands.Add(new PropertyCommand("MwFestigkeit",  true,  false));
            PropertyCommands.Add(new PropertyCommand("MwMFestigkeit",  false,  false));
            PropertyCommands.Add(new PropertyCommand("MwMoertel",     true,  false));
          }
          else if (m_mwtyp == NA_FP_Material_MwTyp_Enum.nachEignung)
          {
            PropertyCommands.Add(new PropertyCommand("MwFestigkeit",  false,  false));
            PropertyCommands.Add(new PropertyCommand("MwMFestigkeit",  true,  false));
            PropertyCommands.Add(new PropertyCommand("MwMoertel",     false,  false));
          }
          break;

        case NA_FP_Material_Type_Enum.Stahl:
          PropertyCommands.Add(new PropertyCommand("Norm", false, false));
          PropertyCommands.Add(new PropertyCommand("Beton", false, false));
          PropertyCommands.Add(new PropertyCommand("Beton2", false, false));
          PropertyCommands.Add(new PropertyCommand("Betonstahl", false, false));
          PropertyCommands.Add(new PropertyCommand("Orthotropic", false, false));
          PropertyCommands.Add(new PropertyCommand("HolzNorm", false, false));
          PropertyCommands.Add(new PropertyCommand("HolzType",      false, false));

          PropertyCommands.Add(new PropertyCommand("Stahl",         true,  false));

          PropertyCommands.Add(new PropertyCommand("MwTyp",         false,  false));
          PropertyCommands.Add(new PropertyCommand("MwArt",        false,  false));
          PropertyCommands.Add(new PropertyCommand("MwFestigkeit",  false,  false));
          PropertyCommands.Add(new PropertyCommand("MwMFestigkeit", false,  false));
          PropertyCommands.Add(new PropertyCommand("MwMoertel",     false,  false));
          PropertyCommands.Add(new PropertyCommand("Querdehn1",     true,  true));
          break;

        case NA_FP_Material_Type_Enum.Holz:

          PropertyCommands.Add(new PropertyCommand("Norm", false, false));
          PropertyCommands.Add(new PropertyCommand("Beton", false, false));
          PropertyCommands.Add(new PropertyCommand("Beton2", false, false));
          PropertyCommands.Add(new PropertyCommand("Betonstahl", false, false));
          PropertyCommands.Add(new PropertyCommand("Orthotropic", false, false));
          PropertyCommands.Add(new PropertyCommand("HolzNorm",      true,  false));
          PropertyCommands.Add(new PropertyCommand("HolzType",      true,  false));

          PropertyCommands.Add(new PropertyCommand("Stahl", false, false));

          PropertyCommands.Add(new PropertyCommand("MwTyp",         false,  false));
          PropertyCommands.Add(new PropertyCommand("MwArt",        false,  false));
          PropertyCommands.Add(new PropertyCommand("MwFestigkeit",  false,  false));
          PropertyCommands.Add(new PropertyCommand("MwMFestigkeit", false,  false));
          PropertyCommands.Add(new PropertyCommand("MwMoertel",     false,  false));
          PropertyCommands.Add(new PropertyCommand("Querdehn1",     true,  true));
          break;
        default:
          break;
      }
    }
    #endregion

    /// <summary>
    /// endwert Ausgabe
    /// </summary>
    /// <returns>Ausgabe Name Material</returns>
    public override string ToString()
    {
      // Returns the material name, so lists and grid drop-downs that format this object display
      // its name.
      return Name;
    }


    public override bool Equals(Object obj)
    {
      // Defers to the base class; none of the material values copied by the copy constructor take
      // part in equality or hashing here.
      return base.Equals(obj);
    }

    public override int GetHashCode()
    {
      return base.GetHashCode();
    }

    /// <summary>
    /// Sendet eine abbilden-Funktionsmeldung zur FC_DLL
    /// <param name="index"> Index der Funktion</param>
    /// </summary>
    void SendFunctionMessage(int index)
    {
      // The DLL ID is passed on unchanged; only the function index is shifted.
      int    DLLID = 0x2a;
      int    index2;

      // Shifts the function number by 1024; for example 951 becomes 1975. An index of 0 becomes
      // 1024.
      index2 = 1024 + index;

      Allg2000FC.SendFunctionMessage(DLLID, index2);
    }

    /// <summary>
    /// Diese methode dient zur Aufhebung der redundanten Belegung bzw. Eingabe der Werte
    /// im Property Grid.
    /// Im folgenden werden aus der FC die materialabhängige neuen Werte abgerufen, die im
    /// temporären Materialfeld gespeichert werden. Anschließend wird daraus ein Container für
    /// das eigentliche Material belegt. 
    /// Mit jedem Methodenaufruf ist die Materialvielfalt erweiterbar.
    /// </summary>
    /// <param name="mat_type">Das eingestellte Material wird hier übergeben und mit der
    /// Auflistung der einzelnen Materialien geprüft und im Iformationsaustausch Container
    /// gespeichert.</param>
    public void UpdateMaterialkennwerte(NA_FP_Material_Type_Enum mat_type)
    {
      // Stays 0 if mat_type matches none of the four cases, and SendFunctionMessage then sends
      // 1024.
      int fcid_moduleinstellungen = 0;
      
      //Temp neues Material anlegen
      CommonData.ExchangeMaterial = null;
      // Builds the exchange object from the current state, including any selector field set just
      // before this call and the shared event handlers. The selector setters below therefore store
      // their new value before they call this method.
      CommonData.ExchangeMaterial = new Console ( this );

      // Each of the four material types maps to its own fixed function number.
      switch (mat_type)
      {
        case NA_FP_Material_Type_Enum.Stahlbeton:
          fcid_moduleinstellungen = 951;
          break;
        case NA_FP_Material_Type_Enum.Holz:
          fcid_moduleinstellungen = 953;
          break;
        case NA_FP_Material_Type_Enum.Stahl:
          fcid_moduleinstellungen = 952;
          break;
        case NA_FP_Material_Type_Enum.Mauerwerk:
          fcid_moduleinstellungen = 954;
          break;
      }

    
      // Subscribers run after ExchangeMaterial holds the copy and before the function message, so
      // they can read or adjust the exchange object first.
      if (m_paramsChanged != null)
        m_paramsChanged();

      // The values are read back from CommonData.ExchangeMaterial after this message. Whatever the
      // message handling writes there becomes this material's values; if nothing writes to it, the
      // copy's own values come back unchanged.
      SendFunctionMessage (fcid_moduleinstellungen);

      // Assigned through the properties, so CommonDataChanged is set only for a value that really
      // differs; TempKoef2, Gam and MwSig0 are stored without marking a change.
      Emodul1     = CommonData.ExchangeMaterial.Emodul1;
      Emodul2     = CommonData.ExchangeMaterial.Emodul2;
      Querdehn1   = CommonData.ExchangeMaterial.Querdehn1;
      Querdehn2   = CommonData.ExchangeMaterial.Querdehn2;
      Smodul1     = CommonData.ExchangeMaterial.Smodul1;
      Smodul2     = CommonData.ExchangeMaterial.Smodul2;
      Sgewicht    = CommonData.ExchangeMaterial.Sgewicht;
      Tempkoef    = CommonData.ExchangeMaterial.Tempkoef;
      TempKoef2   = CommonData.ExchangeMaterial.TempKoef2;
      Richtwinkel = CommonData.ExchangeMaterial.Richtwinkel;
      Gam         = CommonData.ExchangeMaterial.Gam;
      MwSig0      = CommonData.ExchangeMaterial.MwSig0;
    }


    /// <summary>
    /// wenn die WerteContainer mit Null belegt sind, wird true ausgegeben.
    /// </summary>
    /// <returns></returns>
    public bool ZeroMaterialkennwerteValues()
    {
      // Exact comparisons on twelve values: the result is true only if every one is 0.0. A single
      // non-zero value, or a NaN, gives false.
      if (m_emodul1 == 0.0 && m_emodul2 == 0.0 && m_smodul1 == 0.0 && m_smodul2 == 0.0 &&
        m_querdehn1 == 0.0 && m_querdehn2 == 0.0 && m_sgewicht == 0.0 && m_tempkoef1 == 0.0 &&
        m_tempkoef2 == 0.0 && m_richtwinkel == 0.0 && m_gam == 0.0 &&
        MwSig0 == 0.0 )
        return true;

      return false;
    }

    #region Properties

    #region Global
    /// <summary>Norm-Property</summary>
    [PropertyOrder(3)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MaterialNorm",
      DescriptionId = "MaterialNorm_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Norm_Enum Norm
    {
      // The norm is not kept per material; the getter returns CommonData.Actual_Norm, and the
      // setter writes it there.
      get { return CommonData.Actual_Norm; }
      set
      {
        // Work is done when the norm really changes, or when the current concrete or reinforcing
        // steel grade is not in the list for that norm. Setting the same norm while both grades
        // are valid changes nothing.
        if (CommonData.Actual_Norm != value || 
            !NA_FP_Material_Beton_List.IsValueInList((NA_FP_Norm_Enum)value, Beton) || 
            !NA_FP_Material_Betonstahl_List.IsValueInList((NA_FP_Norm_Enum)value, Betonstahl) )
        {
          if (CommonData.Actual_Norm != value)
            CommonData.Actual_Norm = value;

          // The Beton/Beton2 visibility switch follows the norm, the same rule used in both
          // constructors and the MaterialType setter.
          if (value == NA_FP_Norm_Enum.DIN_1045_1)
          {
            PropertyCommands["Beton"].Visible = true;
            PropertyCommands["Beton2"].Visible = false;
          }
          else
          {
            PropertyCommands["Beton"].Visible = false;
            PropertyCommands["Beton2"].Visible = true;

          }

          // The grades are reset from fixed positions in the norm-specific index lists: DIN_1045_1
          // and B_4700 take concrete entry 1 and steel entry 2, and any other norm takes concrete
          // entry 3 and steel entry 1. The fields are written directly, not through Beton or
          // Betonstahl, so no extra recalculation runs before the one below.
          if (value == NA_FP_Norm_Enum.DIN_1045_1 || value == NA_FP_Norm_Enum.B_4700)
          {
            m_beton = (NA_FP_Material_Beton_Enum)NA_FP_Material_Beton_List.GetIndexList((NA_FP_Norm_Enum)value)[1];
            m_betonstahl = (NA_FP_Material_Betonstahl_Enum)NA_FP_Material_Betonstahl_List.GetIndexList((NA_FP_Norm_Enum)value)[2];
          }
          else
          {
            m_beton = (NA_FP_Material_Beton_Enum)NA_FP_Material_Beton_List.GetIndexList((NA_FP_Norm_Enum)value)[3];
            m_betonstahl = (NA_FP_Material_Betonstahl_Enum)NA_FP_Material_Betonstahl_List.GetIndexList((NA_FP_Norm_Enum)value)[1];
          }

          // One recalculation for the new norm and grades, then the shared change flag.
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

  
    /// <summary>Name des Materials</summary>
    [PropertyOrder(1)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MaterialName",
    DescriptionId = "MaterialName_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public String Name
    {
      get { return m_name; }
      set 
      {
        if (m_name != value)
        {
          m_name = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Material-Typ</summary>
    [PropertyOrder(2)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MaterialTyp",
    DescriptionId = "MaterialTyp_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_Type_Enum MaterialType
    {
      get { return m_material_type; }
      set 
      {
        // These four flags are reset before the type-specific branch, so an earlier orthotropic
        // concrete setting does not carry over to other types.
        PropertyCommands["Emodul1"].ReadOnly = true;
        PropertyCommands["Emodul2"].Visible = false;
        PropertyCommands["Sgewicht"].ReadOnly = false;
        PropertyCommands["Richtwinkel"].Visible = false;

        // The grid flags are applied even when the value is unchanged, so assigning the current
        // type again refreshes the layout.
        switch (value)
        {
          case NA_FP_Material_Type_Enum.Stahlbeton:

            if (CommonData.Actual_Norm == NA_FP_Norm_Enum.DIN_1045_1)
            {
              PropertyCommands["Beton"].Visible = true;
              PropertyCommands["Beton2"].Visible = false;
            }
            else
            {
              PropertyCommands["Beton"].Visible = false;
              PropertyCommands["Beton2"].Visible = true;
            }

            PropertyCommands["Norm"].Visible = true;
            PropertyCommands["Betonstahl"].Visible = true;
            PropertyCommands["Orthotropic"].Visible = true;

            PropertyCommands["Stahl"].Visible = false;
            PropertyCommands["HolzNorm"].Visible = false;
            PropertyCommands["HolzType"].Visible = false;
            PropertyCommands["MwTyp"].Visible = false;
            PropertyCommands["MwArt"].Visible = false;
            PropertyCommands["MwFestigkeit"].Visible = false;
            PropertyCommands["MwMFestigkeit"].Visible = false;
            PropertyCommands["MwMoertel"].Visible = false;
            // For reinforced concrete the specific weight is locked and the Poisson ratio is
            // editable; the Mauerwerk, Stahl and Holz branches lock Querdehn1 instead.
            PropertyCommands["Sgewicht"].ReadOnly = true;
            PropertyCommands["Querdehn1"].ReadOnly = false;

            // Reads the stored Orthotropic value; changing Orthotropic alone does not rerun this
            // branch.
            if (Orthotropic)
            {
              PropertyCommands["Emodul1"].ReadOnly = false;
              PropertyCommands["Emodul2"].Visible = true;
              PropertyCommands["Richtwinkel"].Visible = true;
            }
            
            break;
          case NA_FP_Material_Type_Enum.Mauerwerk:
            PropertyCommands["Norm"].Visible = false;
            PropertyCommands["Beton"].Visible = false;
            PropertyCommands["Beton2"].Visible = false;
            PropertyCommands["Betonstahl"].Visible = false;
            PropertyCommands["Orthotropic"].Visible = false;
            PropertyCommands["Stahl"].Visible = false;
            PropertyCommands["HolzNorm"].Visible = false;
            PropertyCommands["HolzType"].Visible = false;

            PropertyCommands["MwTyp"].Visible = true;
            PropertyCommands["MwArt"].Visible = true;
           
            PropertyCommands["Querdehn1"].ReadOnly = true;

            // Uses the current MwTyp to choose between the Rezept entries (strength and mortar)
            // and the nachEignung entry (MwMFestigkeit).
            if (MwTyp == NA_FP_Material_MwTyp_Enum.Rezept)
            {
              PropertyCommands["MwFestigkeit"].Visible = true;
              PropertyCommands["MwMFestigkeit"].Visible = false;
              PropertyCommands["MwMoertel"].Visible = true;
            }
            else if (MwTyp == NA_FP_Material_MwTyp_Enum.nachEignung)
            {
              PropertyCommands["MwFestigkeit"].Visible = false;
              PropertyCommands["MwMFestigkeit"].Visible = true;
              PropertyCommands["MwMoertel"].Visible = false;
            }
            break;
          case NA_FP_Material_Type_Enum.Stahl:
            PropertyCommands["Norm"].Visible = false;
            PropertyCommands["Beton"].Visible = false;
            PropertyCommands["Beton2"].Visible = false;
            PropertyCommands["Betonstahl"].Visible = false;
            PropertyCommands["Orthotropic"].Visible = false;

            PropertyCommands["Stahl"].Visible = true;
            PropertyCommands["HolzNorm"].Visible = false;
            PropertyCommands["HolzType"].Visible = false;
            PropertyCommands["MwTyp"].Visible = false;
            PropertyCommands["MwArt"].Visible = false;
            PropertyCommands["MwFestigkeit"].Visible = false;
            PropertyCommands["MwMFestigkeit"].Visible = false;
            PropertyCommands["MwMoertel"].Visible = false;
            PropertyCommands["Querdehn1"].ReadOnly = true;
            break;
          case NA_FP_Material_Type_Enum.Holz:
            PropertyCommands["Norm"].Visible = false;
            PropertyCommands["Beton"].Visible = false;
            PropertyCommands["Beton2"].Visible = false;
            PropertyCommands["Betonstahl"].Visible = false;
            PropertyCommands["Orthotropic"].Visible = false;

            PropertyCommands["Stahl"].Visible = false;
            PropertyCommands["HolzNorm"].Visible = true;
            PropertyCommands["HolzType"].Visible = true;
            PropertyCommands["MwTyp"].Visible = false;
            PropertyCommands["MwArt"].Visible = false;
            PropertyCommands["MwFestigkeit"].Visible = false;
            PropertyCommands["MwMFestigkeit"].Visible = false;
            PropertyCommands["MwMoertel"].Visible = false;
            PropertyCommands["Querdehn1"].ReadOnly = true;
            break;
          default:
            break;
        }


        // m_material_type is assigned before the recalculation, so the exchange copy built inside
        // UpdateMaterialkennwerte already carries the new type.
        if (m_material_type != value)
        {
          m_material_type     = value;
          UpdateMaterialkennwerte(value);
          CommonData.CommonDataChanged = true;
          
       }
        
      }
    }

    #endregion


    #region Pauschalkennwerte
    /// <summary>Beton-Type</summary>
    [PropertyOrder(4)]
    [TypeConverter(typeof(NA_FP_Material_Beton_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "Beton",
    DescriptionId = "Beton_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_Beton_Enum Beton
    {
      get { return m_beton; }
      set 
      {
        // Beton and Beton2 share m_beton; either setter stores the grade and recalculates with the
        // current material type.
        if (m_beton != value)
        {
          m_beton = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

    [PropertyOrder(4)]
    [TypeConverter(typeof(NA_FP_Material_Beton_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "Beton2",
    DescriptionId = "Beton2_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_Beton_Enum Beton2
    {
      get { return m_beton; }
      set 
      {
        // Same behaviour as Beton; this entry is the one visible when the norm is not DIN_1045_1.
        if (m_beton != value)
        {
          m_beton = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Beton-Aussenhaut</summary>
    [PropertyOrder(5)]
    [TypeConverter(typeof(NA_FP_Material_Betonstahl_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "Betonstahl",
    DescriptionId = "Betonstahl_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_Betonstahl_Enum Betonstahl
    {
      get { return m_betonstahl; }
      set
      {
        // Changing the reinforcing steel only marks the data as changed; it runs no recalculation.
        if (m_betonstahl != value)
        {
          m_betonstahl = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Stahl-Type</summary>
    [PropertyOrder(8)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "StahlTyp",
    DescriptionId = "StahlTyp_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_Stahl_Enum Stahl
    {
      get { return m_stahl; }
      set 
      {
        // A new steel grade triggers a recalculation with the current material type.
        if (m_stahl != value)
        {
          m_stahl = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Holz-Norm</summary>
    [PropertyOrder(9)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "HolzNorm",
    DescriptionId = "HolzNorm_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_HolzNorm_Enum HolzNorm
    {
      get { return m_holznorm; }
      set 
      {
        if (m_holznorm != value)
        {
          // The timber norm is also written to CommonData.Actual_HolzNorm.
          m_holznorm = value;
          CommonData.Actual_HolzNorm = value;

          // Resets the timber type to entry 0 of the list for the new norm through the HolzType
          // setter. That setter recalculates only if the type really differs, so when entry 0
          // equals the current type no recalculation runs.
          HolzType = (NA_FP_Material_HolzTyp_Enum)NA_FP_Material_HolzTyp_List.GetIndexList((NA_FP_Material_HolzNorm_Enum)value)[0];

          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Holz-Typ</summary>
    [PropertyOrder(10)]
    [TypeConverter(typeof(NA_FP_Material_HolzTyp_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "HolzType",
    DescriptionId = "HolzType_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_HolzTyp_Enum HolzType
    {
      get { return m_holztype; }
      set 
      {
        // A new timber type triggers a recalculation with the current material type.
        if (m_holztype != value)
        {
          m_holztype = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Mauerwerk-Typ</summary>
    [PropertyOrder(11)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MwTyp",
    DescriptionId = "MwTyp_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_MwTyp_Enum MwTyp
    {
      get { return m_mwtyp; }
      set
      {
        if (m_mwtyp != value)
        {
          // Grid flags are switched only when the type changes: Emodul1 is locked, MwArt shown,
          // and Rezept or nachEignung pick the strength and mortar entries as in the constructors.
          PropertyCommands["Emodul1"].ReadOnly = true;
          PropertyCommands["MwArt"].Visible = true;
          if (NA_FP_Material_MwTyp_Enum.Rezept == value)
          {
            PropertyCommands["MwFestigkeit"].Visible = true;
            PropertyCommands["MwMFestigkeit"].Visible = false;
            PropertyCommands["MwMoertel"].Visible = true;
          }
          else if (NA_FP_Material_MwTyp_Enum.nachEignung == value)
          {
            PropertyCommands["MwFestigkeit"].Visible = false;
            PropertyCommands["MwMFestigkeit"].Visible = true;
            PropertyCommands["MwMoertel"].Visible = false;
          }

          // The field and CommonData.Actual_MwTyp are updated before the recalculation, and the
          // MwArt and MwFestigkeit setters later read CommonData.Actual_MwTyp for their choices.
          m_mwtyp = value;

          CommonData.Actual_MwTyp = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Mauerwerk-Art</summary>
    [PropertyOrder(12)]
    [TypeConverter(typeof(NA_FP_Material_MwArt_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MwArt",
    DescriptionId = "MwArt_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_MwArt_Enum MwArt
    {
      get { return m_mwart; }
      set 
      {
        if (m_mwart != value)
        {
          // Stays true unless one of the chained setters below, which recalculate themselves, is
          // called with a new value; this keeps one edit from recalculating twice.
          bool no_update_material = true;

          m_mwart = value;
          CommonData.Actual_MwArt = value;

          // The branch depends on CommonData.Actual_MwTyp, which the MwTyp setter keeps in step
          // with m_mwtyp.
          if (CommonData.Actual_MwTyp == NA_FP_Material_MwTyp_Enum.Rezept)
          {
            // Under Rezept the sort is V for Leichtbetonsteine and otherwise entry 0 of the sort
            // list for the new kind; the density is R_0_8 for Porenbetonsteine and R_1_6
            // otherwise. Both are plain setters that start no recalculation.
            if (value == NA_FP_Material_MwArt_Enum.Leichtbetonsteine)
              MwSorte = NA_FP_Material_MwSorte_Enum.V;
            else
              MwSorte = (NA_FP_Material_MwSorte_Enum)NA_FP_Material_MwSorte_List.GetIndexList((NA_FP_Material_MwArt_Enum)value)[0];
            
            if (value == NA_FP_Material_MwArt_Enum.Porenbetonsteine)
              MwRohdichte = NA_FP_Material_MwRohdichte_Enum.R_0_8;
            else
              MwRohdichte = NA_FP_Material_MwRohdichte_Enum.R_1_6;

            // Forces strength F_6 through the MwFestigkeit setter, which adjusts sort, density and
            // mortar for the new kind and recalculates; e.g. Porenbetonsteine with F_4 ends with
            // R_0_8 and F_6.
            if (MwFestigkeit != NA_FP_Material_MwFestigkeit_Enum.F_6)
            {
              MwFestigkeit = NA_FP_Material_MwFestigkeit_Enum.F_6;
              no_update_material = false;
            }
          }
          else if (MwMoertel != NA_FP_Material_MwMoertel_Enum.IIA)
          {
            // For types other than Rezept the mortar group is reset to IIA through its setter,
            // which recalculates; under Rezept this check is skipped because of the else.
            MwMoertel = NA_FP_Material_MwMoertel_Enum.IIA;
            no_update_material = false;
          }

          // Reached with true when no chained setter was called with a new value, so the
          // recalculation happens exactly once here.
          if (no_update_material)
          {
            UpdateMaterialkennwerte(MaterialType);
          }
          CommonData.CommonDataChanged = true;
        }
      }
    }
    #region MW-Sorte

    /// <summary>Mauerwekr-Sorte</summary>
    [Browsable(false)]
    public NA_FP_Material_MwSorte_Enum MwSorte
    {
      get { return m_mwsorte; }
      set
      {
        // Plain store with no change flag and no recalculation; the value only reaches the results
        // through the next UpdateMaterialkennwerte call.
        m_mwsorte = value;
      }
    }



    
    #endregion

    /// <summary>Mauerwerk-Festigkeit</summary>
    [PropertyOrder(14)]
    [TypeConverter(typeof(NA_FP_Material_MwFestigkeit_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MwFestig",
    DescriptionId = "MwFestig_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_MwFestigkeit_Enum MwFestigkeit
    {
      get { return m_mwfestigkeit; }
      set
      {
        if (m_mwfestigkeit != value)
        {
          m_mwfestigkeit = value;
          // The strength is also written to CommonData.Actual_MwStFk.
          CommonData.Actual_MwStFk = value;

          // Under Rezept, F_2 with Mauerziegel gives sort HLZ_L and density R_1, and F_2 with
          // Porenbetonsteine gives R_0_5; any other strength gives MZ with R_1_6, or R_0_8
          // respectively. Other masonry kinds and other types change neither.
          if (value == NA_FP_Material_MwFestigkeit_Enum.F_2 && CommonData.Actual_MwTyp == NA_FP_Material_MwTyp_Enum.Rezept)
          {
            if (CommonData.Actual_MwArt == NA_FP_Material_MwArt_Enum.Mauerziegel)
            {
              MwSorte = NA_FP_Material_MwSorte_Enum.HLZ_L;
              MwRohdichte = NA_FP_Material_MwRohdichte_Enum.R_1;
            }
            else if (CommonData.Actual_MwArt == NA_FP_Material_MwArt_Enum.Porenbetonsteine)
            {
              MwRohdichte = NA_FP_Material_MwRohdichte_Enum.R_0_5;
            }
          }
          else if (value != NA_FP_Material_MwFestigkeit_Enum.F_2 && CommonData.Actual_MwTyp == NA_FP_Material_MwTyp_Enum.Rezept)
          {
            if (CommonData.Actual_MwArt == NA_FP_Material_MwArt_Enum.Mauerziegel)
            {
              MwSorte = NA_FP_Material_MwSorte_Enum.MZ;
              MwRohdichte = NA_FP_Material_MwRohdichte_Enum.R_1_6;
            }
            else if (CommonData.Actual_MwArt == NA_FP_Material_MwArt_Enum.Porenbetonsteine)
            {
              MwRohdichte = NA_FP_Material_MwRohdichte_Enum.R_0_8;
            }
          }

          // Same single-recalculation scheme as in MwArt: the MwMoertel setter recalculates itself
          // when it is called with a new group.
          bool no_update_material = true;

          // The mortar group must be entry 0 of the list for the current MwTyp and the new
          // strength; if the current group differs it is replaced through the MwMoertel setter.
          if (MwMoertel != (NA_FP_Material_MwMoertel_Enum)NA_FP_Material_MwMoertel_List.GetIndexList((NA_FP_Material_MwTyp_Enum)MwTyp, value)[0])
          {
            MwMoertel = (NA_FP_Material_MwMoertel_Enum)NA_FP_Material_MwMoertel_List.GetIndexList((NA_FP_Material_MwTyp_Enum)MwTyp, value)[0];
            no_update_material = false;
          }

          if (no_update_material)
          {
            UpdateMaterialkennwerte (MaterialType);
          }
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Mauerwerk-Markenfestigkeit</summary>
    [PropertyOrder(15)]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MwMFestig",
    DescriptionId = "MwMFestig_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_MwMFestigkeit_Enum MwMFestigkeit
    {
      get { return m_mwmfestigkeit; }
      set
      {
        if (m_mwmfestigkeit != value)
        {
          m_mwmfestigkeit = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }

    #region MW-Rohdichte

    /// <summary>Rohdichte</summary>
    [Browsable(false)]
    public NA_FP_Material_MwRohdichte_Enum MwRohdichte
    {
      get { return m_mwrohdichte; }
      set
      {
        // Plain store like MwSorte: no change flag and no recalculation of its own.
        m_mwrohdichte = value;
      }
    }
    #endregion

    /// <summary>Mauerwerk-Mörtelgruppe</summary>
    [PropertyOrder(17)]
    [TypeConverter(typeof(NA_FP_Material_MwMoertel_Converter))]
    [Category("Global"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "MwMoertel",
    DescriptionId = "MwMoertel_Desc", CategoryId = "Global", CategoryOrder = 2)]
    public NA_FP_Material_MwMoertel_Enum MwMoertel
    {
      // The mortar getter is read by the MwArt and MwFestigkeit setters to decide whether they
      // must reset the group.
      get { return m_mwmortelg; }
      set 
      {
        if (m_mwmortelg != value)
        {
          m_mwmortelg = value;
          UpdateMaterialkennwerte(MaterialType);
          CommonData.CommonDataChanged = true;
        }
      }
    }
    #endregion

    #region Materialkennwerte

    /// <summary>E-Modul 1-Richtung bei Orthotropem Material</summary>
    [PropertyOrder(1)]
    [Category("Materialkennwerte"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "Emodul1",
    DescriptionId = "Emodul1_Desc", CategoryId = "Materialkennwerte", CategoryOrder = 3)]
    [TypeConverter(typeof(Converter_Round_Double))]
    [PropertyDecPlaces(DecimalPlaces = 0)]
    public double Emodul1
    {
      get { return m_emodul1; }
      set
      {
        // Like the other numeric properties, an exact double comparison decides whether
        // CommonDataChanged is set; UpdateMaterialkennwerte writes through these setters.
        if (m_emodul1 != value)
        {
          m_emodul1 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    [Browsable(false)]
    public bool Orthotropic
    {
      get { return m_orthotropic; }
      set 
      {
        if (m_orthotropic != value)
        {
          // Only the field changes: no grid flag, change flag or recalculation; the next
          // MaterialType assignment applies the orthotropic flags.
          m_orthotropic = value;
        }
      }
    }

    /// <summary>E-Modul 2-Richtung bei Orthotropem Material</summary>
    [Browsable(false)]
    public double Emodul2
    {
      get { return m_emodul2; }
      set
      {
        if (m_emodul2 != value)
        {
          m_emodul2 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }
   
    
    /// <summary>Schubmodul 1-Richtung bei Orthotropem Material</summary>
    [PropertyOrder(5)]
    [TypeConverter(typeof(NA_FP_NoZeroValuesSeen_Converter))]
     [PropertyDecPlaces(DecimalPlaces = 0)]
    [Category("Materialkennwerte"), Browsable(true), ReadOnly(true)]
    [GlobalizedProperty(DisplayNameId = "Schubmodul1",
    DescriptionId = "Schubmodul1_Desc", CategoryId = "Materialkennwerte", CategoryOrder = 3)]
    public double Smodul1
    {
      get { return m_smodul1; }
      set
      {
        if (m_smodul1 != value)
        {
          m_smodul1 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    [Browsable(false)]
    public double Smodul2
    {
      get { return m_smodul2; }
      set
      {
        if (m_smodul2 != value)
        {
          m_smodul2 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    /// <summary>Querdehnzahl 1-Richtung bei Orthotropem Material</summary>
    [TypeConverter(typeof(NA_FP_NoZeroValuesSeen_Converter))]
     [PropertyDecPlaces(DecimalPlaces = -2)]
    [Category("Materialkennwerte"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "Querdehnzahl1",
    DescriptionId = "Querdehnzahl1_Desc", CategoryId = "Materialkennwerte", CategoryOrder = 3)]
    [PropertyOrder(6)]
    public double Querdehn1
    {
      get { return m_querdehn1; }
      set
      {
        if (m_querdehn1 != value)
        {
          m_querdehn1 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    [Browsable(false)]
    public double Querdehn2
    {
      get { return m_querdehn2; }
      set
      {
        if (m_querdehn2 != value)
        {
          m_querdehn2 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }


    /// <summary>Spezifisches Gewicht</summary>
    [PropertyOrder(7)]
    [Category("Materialkennwerte"), Browsable(true)]
    [GlobalizedProperty(DisplayNameId = "Spezgewicht",
    DescriptionId = "Spezgewicht_Desc", CategoryId = "Materialkennwerte", CategoryOrder = 3)]
    [TypeConverter(typeof(Converter_Round_Double))]
    [PropertyDecPlaces(DecimalPlaces = -1)]
    public double Sgewicht
    {
      get { return m_sgewicht; }
      set 
      {
        if (m_sgewicht != value)
        {
          m_sgewicht = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }



    /// <summary>Temperaturkoeffizient</summary>
    [PropertyOrder(8)]
    [TypeConverter(typeof(Converter_Round_Double))]
    [PropertyDecPlaces(DecimalPlaces = -6)]
    [Category("Materialkennwerte"), Browsable(true), ReadOnly(true)]
    [GlobalizedProperty(DisplayNameId = "Tempkoef",
    DescriptionId = "Tempkoef_Desc", CategoryId = "Materialkennwerte", CategoryOrder = 3)]
    public double Tempkoef
    {
      get { return m_tempkoef1; }
      set 
      {
        if (m_tempkoef1 != value)
        {
          m_tempkoef1 = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }
   
    [Browsable(false)]
    public double Richtwinkel
    {
      get { return m_richtwinkel; }
      set 
      {
        if (m_richtwinkel != value)
        {
          m_richtwinkel = value;
          CommonData.CommonDataChanged = true;
        }
      }
    }

    [Browsable(false)]
    public double TempKoef2
    {
      get { return m_tempkoef2; }
      set
      {
          // Stored without comparison and without setting CommonDataChanged.
          m_tempkoef2 = value;
      }

    }

    [Browsable(false)]
    public double Gam
    {
      get { return m_gam; }
      set
      {
           // Stored without comparison and without setting CommonDataChanged, like TempKoef2.
           m_gam = value;
      }
    }

    #endregion

    #region (not-CP) Properties

    /// <summary>
    /// Index auf Materiallist. Schlüssel um Material spezifisch
    /// in Datenbasis aufzufinden.
    /// </summary>
    [Browsable(false)]
    public int MatID
    {
      get { return m_matID; }
      // Plain key value; nothing in this class reads it besides the getter.
      set { m_matID = value; }
    }

    /// <summary>
    /// Ist dieses Material auf der Zeichenfläche aktiv bzw.
    /// sollte man dieses blockieren.
    /// </summary>
    [Browsable(false)]
    public bool MaterialUsed
    {
      get { return m_used; }
      set 
      {
        m_used = value;

        // Marking a material as used locks its type in the grid; clearing it unlocks the type
        // without looking at LastBeton.
        if (m_used)
          PropertyCommands["MaterialType"].ReadOnly = true;
        else
          PropertyCommands["MaterialType"].ReadOnly = false;

      }
    }

    [Browsable(false)]
    public bool LastBeton
    {
      get { return m_lastbeton; }
      set
      {
        m_lastbeton = value;

        // The type stays locked for the last reinforced-concrete material or a used one. Because
        // MaterialUsed ignores this flag, whichever of the two setters runs last decides the lock.
        if ((m_lastbeton && MaterialType == NA_FP_Material_Type_Enum.Stahlbeton) || MaterialUsed)
          PropertyCommands["MaterialType"].ReadOnly = true;
        else
          PropertyCommands["MaterialType"].ReadOnly = false;
      }
    }

    public  event ConsoleParamsChangedDelegate ConsoleParamsChangedEvent
    {
      // The accessors are synchronized on the instance, so concurrent subscribe and unsubscribe
      // calls do not interleave on m_paramsChanged.
      [MethodImpl(MethodImplOptions.Synchronized)]
      add { m_paramsChanged += value; }
      [MethodImpl(MethodImplOptions.Synchronized)]
      remove { m_paramsChanged -= value; }
    }
    #endregion
    #endregion

  }


}
