/*
 * Holds the reinforcement settings for a two-leaf setup in a property grid: a search key, a
 * percentage, four fix flags and two PG_SingleLeafReinf_Data leaves, inside and outside. The fix
 * flags are owned here and pushed down: each setter writes its flag into the matching LE_Bars or
 * QE_Bars of both leaves, then asks each leaf to refresh its visibility. Replacing a leaf
 * re-decides from both leaves' FasxRequired whether ProzLaengs is shown. The constructors write
 * fields directly, so these setter rules do not run there; instead they set up both leaves by hand
 * and then build the property and validation commands.
 */
#region Using Directives

using System;
using System.ComponentModel;

using System.Drawing.Design;

using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Design;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Structs;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;

#endregion

namespace Dormebex.FertigteileGUI.IxsaVex
{
  #region Description

  /// <summary>
  /// Both leaves are created in every constructor, and every fix-flag and leaf setter reads them
  /// without a null check, so they must stay non-null.
  /// </summary>
  [TypeConverter(typeof(Expandable_DoubleLeafReinfConverter))]
  [GlobalizedType(BaseName = "IxsaVexStringTable")]
  public class PG_DoubleLeafReinf_Data : PG_BaseClass
  {
    /// <summary>
    /// Search key; starts as String.Empty and has no validation entry.
    /// </summary>
    private String                          m_szSuchkennung;
    /// <summary>
    /// Percentage shown with Converter_Percent and three decimals and validated to 0 to 100; the
    /// leaf setters show or hide its row.
    /// </summary>
    private Double                          m_fProzLaengs;
    /// <summary>
    /// Parent copies of the fix flags; the leaves' LE_Bars and QE_Bars copies are overwritten from
    /// these on every set and in both constructors.
    /// </summary>
    private Boolean                         m_bLE_D_Fix;
    private Boolean                         m_bLE_A_Fix;
    private Boolean                         m_bQE_D_Fix;
    private Boolean                         m_bQE_A_Fix;
    private PG_SingleLeafReinf_Data         m_InsideLeaf;
    private PG_SingleLeafReinf_Data         m_OutsideLeaf;

    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG", DisplayNameId = "IDS_SUCHKENNUNG", DescriptionId = "IDS_SUCHKENNUNG_DESC", CategoryOrder = 1)]
    [PropertyOrder(0)]
    public String Suchkennung
    {
      get { return m_szSuchkennung;  } 
      set { m_szSuchkennung = value; }
    }

    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertyOrder(1)]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                    DisplayNameId = "IDS_QUER_ANTEIL",
                    DescriptionId =  "IDS_QUER_ANTEIL_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(Converter_Percent))]
    public Double ProzLaengs
    {
      get {return m_fProzLaengs;} 
      set {m_fProzLaengs = value;}
    }

    [PropertyOrder(2)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                  DisplayNameId = "IDS_LE_D_FIX_DOUBLE",
                  DescriptionId = "IDS_LE_D_FIX_DESC",
                  CategoryOrder = 1)]
    public Boolean LE_D_Fix
    {
      get {return m_bLE_D_Fix;} 
      set 
      {
        // The field is stored first because the two leaf assignments copy it, so both leaves end
        // up carrying the same flag.
        m_bLE_D_Fix                       = value;
        m_InsideLeaf.LE_Bars.LE_D_Fix     = m_bLE_D_Fix;
        m_OutsideLeaf.LE_Bars.LE_D_Fix    = m_bLE_D_Fix;
        // Each leaf refreshes its visibility only after the new flag value has reached it.
        m_InsideLeaf.Change_ParentVisibility(); 
        m_OutsideLeaf.Change_ParentVisibility(); 
      }
    }

    [PropertyOrder(3)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                        DisplayNameId = "IDS_LE_A_FIX_DOUBLE",
                        DescriptionId = "IDS_LE_A_FIX_DESC",
                        CategoryOrder = 1)]
    public Boolean LE_A_Fix
    {
      get {return m_bLE_A_Fix;} 
      set 
      { 
        m_bLE_A_Fix                   = value;
        m_InsideLeaf.LE_Bars.LE_A_Fix   = m_bLE_A_Fix;
        m_OutsideLeaf.LE_Bars.LE_A_Fix  = m_bLE_A_Fix;
        m_InsideLeaf.Change_ParentVisibility();      
        m_OutsideLeaf.Change_ParentVisibility();      
      }
    }

    [PropertyOrder(4)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                           DisplayNameId = "IDS_QE_D_FIX_DOUBLE",
                           DescriptionId = "IDS_QE_D_FIX_DESC",
                           CategoryOrder = 1)]
    public Boolean QE_D_Fix
    {
      get {return m_bQE_D_Fix;} 
      set 
      { 
        m_bQE_D_Fix                     = value;
        // The QE flags go to QE_Bars instead of LE_Bars; the steps are otherwise the same as for
        // the LE flags.
        m_InsideLeaf.QE_Bars.QE_D_Fix   = m_bQE_D_Fix;
        m_OutsideLeaf.QE_Bars.QE_D_Fix  = m_bQE_D_Fix;
        m_InsideLeaf.Change_ParentVisibility();     
        m_OutsideLeaf.Change_ParentVisibility();     
      }

    }

    [PropertyOrder(5)]
    [TypeConverter(typeof(Converter_CheckBox))]
    [Editor(typeof(Editor_CheckBox), typeof(UITypeEditor))]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                           DisplayNameId = "IDS_QE_A_FIX_DOUBLE",
                           DescriptionId = "IDS_QE_A_FIX_DESC",
                           CategoryOrder = 1)]
    public Boolean QE_A_Fix
    {
      get {return m_bQE_A_Fix;} 
      set 
      { 
        m_bQE_A_Fix                    = value;
        m_InsideLeaf.QE_Bars.QE_A_Fix   = m_bQE_A_Fix;
        m_OutsideLeaf.QE_Bars.QE_A_Fix  = m_bQE_A_Fix;
        m_InsideLeaf.Change_ParentVisibility(); 
        m_OutsideLeaf.Change_ParentVisibility(); 
      }
    }

    [PropertyOrder(6)]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                          DisplayNameId = "IDS_INNEN_LIEGENDE_BEW",
                          DescriptionId = "IDS_INNEN_LIEGENDE_BEW_DESC",
                          CategoryOrder = 1)]
    public PG_SingleLeafReinf_Data InsideLeaf
    {
      get {return m_InsideLeaf;} 
      set 
      { 
          m_InsideLeaf = value;

          // ProzLaengs is shown while either leaf has FasxRequired above 0.0001, so tiny values
          // count as zero: inside 0.0 with outside 0.0002 shows it, while both at 0.00005 hides
          // it. The inside leaf is read first, so a null value throws NullReferenceException after
          // the field has already been replaced.
          if ((m_InsideLeaf.ReinfData.FasxRequired > 0.0001) || (m_OutsideLeaf.ReinfData.FasxRequired > 0.0001))
          {
              PropertyCommands["ProzLaengs"].Visible = true;
          }
          else
          {
              PropertyCommands["ProzLaengs"].Visible = false;
          }
      }

    }

    [PropertyOrder(7)]
    [GlobalizedProperty(CategoryId = "IDS_BEWEHRUNG",
                          DisplayNameId = "IDS_AUSSEN_LIEGENDE_BEW",
                          DescriptionId = "IDS_AUSSEN_LIEGENDE_BEW_DESC",
                          CategoryOrder = 1)]
    public PG_SingleLeafReinf_Data OutsideLeaf
    {
      get {return m_OutsideLeaf;} 
      set 
      { 
        m_OutsideLeaf = value;

        // Same rule as for InsideLeaf; because || short-circuits, a null value throws only when
        // the inside leaf's FasxRequired is at most 0.0001.
        if ((m_InsideLeaf.ReinfData.FasxRequired > 0.0001) || (m_OutsideLeaf.ReinfData.FasxRequired > 0.0001))
        {
          PropertyCommands["ProzLaengs"].Visible = true;
        }
        else
        {
          PropertyCommands["ProzLaengs"].Visible = false;
        }
      }
    }

    #region	Default-/Copy-Constructor
    /// <summary>
    /// Both leaves get reinforcement mode Double, copied into their LE_Bars and QE_Bars, along with
    /// the initially false fix flags; the inside leaf gets side 0 and the outside leaf side 1.
    /// </summary>
    public PG_DoubleLeafReinf_Data()
    {
      m_szSuchkennung         = String.Empty;
      m_fProzLaengs           = 0.0;
      m_bLE_D_Fix             = false;
      m_bLE_A_Fix             = false;
      m_bQE_D_Fix             = false;
      m_bQE_A_Fix             = false;
      m_InsideLeaf            = new PG_SingleLeafReinf_Data();
      m_InsideLeaf.ReinfMode  = NmWaReinforceModeGUI.Double;
      m_InsideLeaf.m_ReinfSide = 0;
      m_InsideLeaf.LE_Bars.ReinfMode   = m_InsideLeaf.ReinfMode;
      m_InsideLeaf.LE_Bars.LE_D_Fix    = m_bLE_D_Fix;
      m_InsideLeaf.LE_Bars.LE_A_Fix    = m_bLE_A_Fix;

      m_InsideLeaf.QE_Bars.ReinfMode   = m_InsideLeaf.ReinfMode;
      m_InsideLeaf.QE_Bars.QE_D_Fix    = m_bQE_D_Fix;
      m_InsideLeaf.QE_Bars.QE_A_Fix    = m_bQE_A_Fix;

      m_OutsideLeaf               = new PG_SingleLeafReinf_Data();
      m_OutsideLeaf.ReinfMode     = NmWaReinforceModeGUI.Double;
      m_OutsideLeaf.m_ReinfSide   = 1;
      m_OutsideLeaf.LE_Bars.ReinfMode = m_OutsideLeaf.ReinfMode;
      m_OutsideLeaf.LE_Bars.LE_D_Fix  = m_bLE_D_Fix;
      m_OutsideLeaf.LE_Bars.LE_A_Fix  = m_bLE_A_Fix;
      
      m_OutsideLeaf.QE_Bars.ReinfMode = m_OutsideLeaf.ReinfMode;
      m_OutsideLeaf.QE_Bars.QE_D_Fix  = m_bQE_D_Fix;
      m_OutsideLeaf.QE_Bars.QE_A_Fix  = m_bQE_A_Fix;
      // Commands are added before Set_Visibility looks them up by name, and before any leaf setter
      // can index ProzLaengs.
      AddPropertyCommands();
      Set_Visibility();
      AddValidationCommands();
    }

    /// <summary>
    /// Deep-copies both leaves, then overrides their mode, side and LE/QE flags from this object's
    /// copied flags, so the leaves agree with the parent even if orig_data's leaves had differed.
    /// </summary>
    public PG_DoubleLeafReinf_Data(PG_DoubleLeafReinf_Data orig_data)
    {
      m_szSuchkennung         = orig_data.Suchkennung;
      m_fProzLaengs           = orig_data.ProzLaengs;
      m_bLE_D_Fix             = orig_data.LE_D_Fix;
      m_bLE_A_Fix             = orig_data.LE_A_Fix;         
      m_bQE_D_Fix             = orig_data.QE_D_Fix;
      m_bQE_A_Fix             = orig_data.QE_A_Fix;

      m_InsideLeaf            = new PG_SingleLeafReinf_Data(orig_data.InsideLeaf);
      m_InsideLeaf.ReinfMode  = NmWaReinforceModeGUI.Double;
      m_InsideLeaf.m_ReinfSide = 0;
      m_InsideLeaf.LE_Bars.ReinfMode  = m_InsideLeaf.ReinfMode;
      m_InsideLeaf.LE_Bars.LE_D_Fix   = m_bLE_D_Fix;
      m_InsideLeaf.LE_Bars.LE_A_Fix   = m_bLE_A_Fix;
      
      m_InsideLeaf.QE_Bars.ReinfMode  = m_InsideLeaf.ReinfMode;
      m_InsideLeaf.QE_Bars.QE_D_Fix   = m_bQE_D_Fix;
      m_InsideLeaf.QE_Bars.QE_A_Fix   = m_bQE_A_Fix;

      m_OutsideLeaf               = new PG_SingleLeafReinf_Data(orig_data.OutsideLeaf);
      m_OutsideLeaf.ReinfMode     = NmWaReinforceModeGUI.Double;
      m_OutsideLeaf.m_ReinfSide   = 1;
      
      m_OutsideLeaf.LE_Bars.ReinfMode     = m_OutsideLeaf.ReinfMode;
      m_OutsideLeaf.LE_Bars.LE_D_Fix      = m_bLE_D_Fix;
      m_OutsideLeaf.LE_Bars.LE_A_Fix      = m_bLE_A_Fix;

      m_OutsideLeaf.QE_Bars.ReinfMode     = m_OutsideLeaf.ReinfMode;
      m_OutsideLeaf.QE_Bars.QE_D_Fix      = m_bQE_D_Fix;
      m_OutsideLeaf.QE_Bars.QE_A_Fix      = m_bQE_A_Fix;
      // The command lists are rebuilt, not copied, so ProzLaengs starts visible here even if it
      // was hidden on orig_data.
      AddPropertyCommands();
      Set_Visibility();
      AddValidationCommands();
    }
    #endregion

    #region Methods
    /// <summary>
    /// These names must match the strings used in Set_Visibility and in the leaf setters'
    /// ProzLaengs lookups.
    /// </summary>
    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("Suchkennung"      , true , false));
      PropertyCommands.Add(new PropertyCommand("ProzLaengs"       , true , false));
      PropertyCommands.Add(new PropertyCommand("LE_D_Fix"         , true , false));
      PropertyCommands.Add(new PropertyCommand("LE_A_Fix"         , true , false));
      PropertyCommands.Add(new PropertyCommand("QE_D_Fix"         , true , false));
      PropertyCommands.Add(new PropertyCommand("QE_A_Fix"         , true , false));
      PropertyCommands.Add(new PropertyCommand("InsideLeaf"       , true , false));
      PropertyCommands.Add(new PropertyCommand("OutsideLeaf"      , true , false));
    
    }

    /// <summary>
    /// All rows start visible, ProzLaengs included; only the leaf setters hide it later.
    /// </summary>
    private void Set_Visibility()
    {
      PropertyCommands["Suchkennung"].Visible       = true;
      PropertyCommands["ProzLaengs"].Visible        = true;
      PropertyCommands["LE_D_Fix"].Visible          = true;
      PropertyCommands["LE_A_Fix"].Visible          = true;
      PropertyCommands["QE_D_Fix"].Visible          = true;
      PropertyCommands["QE_A_Fix"].Visible          = true;
      PropertyCommands["InsideLeaf"].Visible        = true;
      PropertyCommands["OutsideLeaf"].Visible       = true;
    }

    private void AddValidationCommands()
    {
      // Only ProzLaengs gets a range, 0 to 100; the flags, the search key and the leaves have no
      // validation entry.
      PropertyValidationCommands.Add(new PropertyValidationCommand("ProzLaengs" , 0.0 , 100.0));
    }

    #endregion
  }
  #endregion 
}
