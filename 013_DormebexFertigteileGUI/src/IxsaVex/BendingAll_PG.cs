/*
 * Describes per-edge bending data for a property grid: a span direction angle plus, for each of
 * the bottom, top, left and right edges, a bar overhang length and a bending shape. Each value is
 * a plain field behind a property whose attributes pick label resource IDs, unit converters,
 * editors and bitmaps. Both constructors fill the fields and then build the command lists in a
 * fixed order: register one property command per property, mark them visible, then add range
 * checks for the numeric ones. Set_Visibility finds commands by name, so it must follow
 * registration.
 */
#region Using Directives

using System;
using System.ComponentModel;
using System.Globalization;

using System.Drawing.Design;

using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Design;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.NemUtilities;
using Dormebex.PropertyGrid.Structs;

using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.Editors;

using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;

#endregion

namespace Dormebex.FertigteileGUI.IxsaVex
{
  #region Description

  /// <summary>
  /// Type converter that gives a collapsed PG_BendingAll_Data row an empty text instead of the type
  /// name, while ExpandableObjectConverter keeps the row expandable into its child properties.
  /// </summary>
  internal class Expandable_BendingAllConverter : ExpandableObjectConverter
  {
    public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
    {
      // Both tests must hold: a string request for another object type, or a non-string request
      // for this type, goes to the base converter.
      if (destinationType == typeof(String) && value is PG_BendingAll_Data)
      {
        return "";
      }
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }

  /// <summary>
  /// The PropertyOrder values 0 to 8 below put the span direction first, then overhang and bending
  /// shape for bottom, top, left and right in turn.
  /// </summary>
  [GlobalizedType(BaseName = "IxsaVexStringTable", Properties_Sort = false)]
  public class PG_BendingAll_Data : PG_BaseClass
  {
    /// <summary>
    /// Span direction uses the angle converter with three decimals and is limited to -100000 to
    /// 100000 by AddValidationCommands.
    /// </summary>
    private Double                                    m_Spannrichtung;
    /// <summary>
    /// Overhang lengths use the dimension converter with three decimals; each one is followed in
    /// display order by the bending shape of the same edge.
    /// </summary>
    private Double                                   m_BarOverlapBottom;
    /// <summary>
    /// The constructors give each instance its own bending shape objects; the setters store
    /// whatever reference they receive, without copying.
    /// </summary>
    private PG_Bending_Data                  m_BendingShapeBottom;
    private Double                                  m_BarOverlapTop;
    private PG_Bending_Data                  m_BendingShapeTop;
    private Double                                   m_BarOverlapLeft;
    private PG_Bending_Data                  m_BendingShapeLeft;
    private Double                                  m_BarOverlapRight;
    private PG_Bending_Data                  m_BendingShapeRight;

    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Angle))]
    [PropertyOrder(0)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Spannrichtung)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [GlobalizedProperty(DisplayNameId = "IDS_SPANNRICHTUNG", DescriptionId = "IDS_SPANNRICHTUNG_DESC", CategoryOrder = 2)]
    public Double Spannrichtung
    {
      get { return m_Spannrichtung; }
      set { m_Spannrichtung = value; }
    }

    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyOrder(1)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_unten)]
    [PropertyDecPlaces(DecimalPlaces = 3)]   
    [GlobalizedProperty(DisplayNameId    = "IDS_EISENUEBERSTAND_UNTEN",
                        DescriptionId    = "IDS_EISENUEBERSTAND_UNTEN_DESC",
                        CategoryOrder    = 1)]
    public Double BarOverlapBottom
    {
      get {return m_BarOverlapBottom;} 
      set {m_BarOverlapBottom = value;}
    }
    
    /// <summary>
    /// Bending shapes use BendingPG_Editor and the NmBwBiegeformTypStr converter instead of the
    /// bitmap editor, and have neither a decimal-places setting nor a validation entry.
    /// </summary>
    [PropertyOrder(2)]
    [Editor(typeof(BendingPG_Editor), typeof(UITypeEditor))]
    [TypeConverter(typeof(NmBwBiegeformTypStr))]
    [GlobalizedProperty(DisplayNameId    = "IDS_BIEGEFORM_UNTEN", 
                        DescriptionId    = "IDS_BIEGEFORM_UNTEN_DESC", 
                        CategoryOrder    = 1)]
    public PG_Bending_Data BendingShapeBottom
    {
      get {return m_BendingShapeBottom;} 
      set {m_BendingShapeBottom = value;} 
    }

    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Dimension))]    
    [PropertyOrder(3)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_oben)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [GlobalizedProperty(DisplayNameId = "IDS_EISENUEBERSTAND_OBEN", DescriptionId = "IDS_EISENUEBERSTAND_OBEN_DESC", CategoryOrder = 1)]
    public Double BarOverlapTop
    {
      get {return m_BarOverlapTop;} 
      set {m_BarOverlapTop = value;}
    }
    
    [Editor(typeof(BendingPG_Editor), typeof(UITypeEditor))]
    [TypeConverter(typeof(NmBwBiegeformTypStr))]
    [PropertyOrder(4)]
    [GlobalizedProperty(DisplayNameId    = "IDS_BIEGEFORM_OBEN", 
                        DescriptionId    = "IDS_BIEGEFORM_OBEN_DESC", 
                        CategoryOrder    = 1)]
    public PG_Bending_Data BendingShapeTop
    {
      get {return m_BendingShapeTop;} 
      set {m_BendingShapeTop = value;} 
    }

    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyOrder(5)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_links)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [GlobalizedProperty(DisplayNameId = "IDS_EISENUEBERSTAND_LINKS", DescriptionId = "IDS_EISENUEBERSTAND_LINKS_DESC", CategoryOrder = 1)]
    public Double BarOverlapLeft
    {
      get {return m_BarOverlapLeft;} 
      set {m_BarOverlapLeft = value;}
    }
    
    [Editor(typeof(BendingPG_Editor), typeof(UITypeEditor))]
    [TypeConverter(typeof(NmBwBiegeformTypStr))]
    [PropertyOrder(6)]
    [GlobalizedProperty(DisplayNameId    = "IDS_BIEGEFORM_LINKS", 
                       DescriptionId    = "IDS_BIEGEFORM_LINKS_DESC", 
                       CategoryOrder    = 1)]
    public PG_Bending_Data BendingShapeLeft
    {
      get {return m_BendingShapeLeft;} 
      set {m_BendingShapeLeft = value;} 
    }
    
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [TypeConverter(typeof(Converter_Dimension))]
    [PropertyOrder(7)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_rechts)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [GlobalizedProperty(DisplayNameId    = "IDS_EISENUEBERSTAND_RECHTS",
                       DescriptionId    = "IDS_EISENUEBERSTAND_RECHTS_DESC",
                       CategoryOrder    = 1)]
    public Double BarOverlapRight
    {
      get {return m_BarOverlapRight;} 
      set {m_BarOverlapRight = value;}
    }

    [Editor(typeof(BendingPG_Editor), typeof(UITypeEditor))]
    [TypeConverter(typeof(NmBwBiegeformTypStr))]
    [PropertyOrder(8)]
    [GlobalizedProperty(DisplayNameId    = "IDS_BIEGEFORM_RECHTS", 
                       DescriptionId    = "IDS_BIEGEFORM_RECHTS_DESC",
                       CategoryOrder    = 1)]
    public PG_Bending_Data BendingShapeRight
    {
      get {return m_BendingShapeRight;} 
      set {m_BendingShapeRight = value;} 
    }

    #region	Default-/Copy-Constructor
    /// <summary>
    /// Starts with a zero angle, zero overhangs and a fresh PG_Bending_Data for each edge, then
    /// builds the command lists.
    /// </summary>
    public PG_BendingAll_Data()
    {
      m_Spannrichtung      = 0.0;
      m_BendingShapeBottom = new PG_Bending_Data();
      m_BendingShapeTop    = new PG_Bending_Data();
      m_BendingShapeLeft   = new PG_Bending_Data();
      m_BendingShapeRight  = new PG_Bending_Data();
      m_BarOverlapBottom      = 0.0;
      m_BarOverlapTop         = 0.0;
      m_BarOverlapLeft        = 0.0;
      m_BarOverlapRight       = 0.0;
      // AddPropertyCommands must run before Set_Visibility, which looks each command up by name in
      // PropertyCommands.
      AddPropertyCommands();
      Set_Visibility();
      AddValidationCommands();
    }

    /// <summary>
    /// Copies the scalar values and deep-copies each bending shape through the PG_Bending_Data copy
    /// constructor; a null orig_data throws NullReferenceException on the first read.
    /// </summary>
    public PG_BendingAll_Data(PG_BendingAll_Data orig_data)
    {
      m_Spannrichtung       = orig_data.Spannrichtung;
      m_BendingShapeBottom  = new PG_Bending_Data(orig_data.BendingShapeBottom);
      m_BendingShapeTop     = new PG_Bending_Data(orig_data.BendingShapeTop);
      m_BendingShapeLeft    = new PG_Bending_Data(orig_data.BendingShapeLeft);
      m_BendingShapeRight   = new PG_Bending_Data(orig_data.BendingShapeRight);
      m_BarOverlapBottom    = orig_data.BarOverlapBottom;
      m_BarOverlapTop       = orig_data.BarOverlapTop;

      m_BarOverlapLeft = orig_data.BarOverlapLeft;
      m_BarOverlapRight = orig_data.BarOverlapRight;
      // The command lists are built afresh rather than copied from orig_data, so the copy starts
      // with every property visible and the same fixed ranges, whatever orig_data's commands held.
      AddPropertyCommands();
      Set_Visibility();
      AddValidationCommands();
    }
    #endregion

    #region Methods
    /// <summary>
    /// Registers one PropertyCommand under each property's exact name; these strings must match the
    /// names that Set_Visibility and the validation list use.
    /// </summary>
    private void AddPropertyCommands()
    {
      PropertyCommands.Add(new PropertyCommand("Spannrichtung"      , true , false));
      PropertyCommands.Add(new PropertyCommand("BendingShapeBottom" , true , false));
      PropertyCommands.Add(new PropertyCommand("BendingShapeTop"    , true , false));
      PropertyCommands.Add(new PropertyCommand("BendingShapeLeft"   , true , false));
      PropertyCommands.Add(new PropertyCommand("BendingShapeRight"  , true , false));
      PropertyCommands.Add(new PropertyCommand("BarOverlapBottom"      , true , false));
      PropertyCommands.Add(new PropertyCommand("BarOverlapTop"         , true , false));
      PropertyCommands.Add(new PropertyCommand("BarOverlapLeft"        , true , false));
      PropertyCommands.Add(new PropertyCommand("BarOverlapRight"       , true , false));
    
    }

    /// <summary>
    /// Every command is made visible; this class hides none of its properties.
    /// </summary>
    private void Set_Visibility()
    {
      PropertyCommands["Spannrichtung"].Visible       = true;
      PropertyCommands["BendingShapeBottom"].Visible  = true;
      PropertyCommands["BendingShapeTop"].Visible     = true;
      PropertyCommands["BendingShapeLeft"].Visible    = true;
      PropertyCommands["BendingShapeRight"].Visible   = true;
      PropertyCommands["BarOverlapBottom"].Visible    = true;
      PropertyCommands["BarOverlapTop"].Visible       = true;
      PropertyCommands["BarOverlapLeft"].Visible      = true;
      PropertyCommands["BarOverlapRight"].Visible     = true;
    }

    /// <summary>
    /// The angle and the four overhangs all get the range -100000 to 100000; for example, an
    /// overhang of 150000 lies outside it. The four bending shapes get no entry.
    /// </summary>
    private void AddValidationCommands()
    {
      PropertyValidationCommands.Add(new PropertyValidationCommand("Spannrichtung" , -100000.0 , 100000.0));
      PropertyValidationCommands.Add(new PropertyValidationCommand("BarOverlapBottom"   , -100000.0 , 100000.0));
      PropertyValidationCommands.Add(new PropertyValidationCommand("BarOverlapTop"      , -100000.0 , 100000.0));
      PropertyValidationCommands.Add(new PropertyValidationCommand("BarOverlapLeft"     , -100000.0 , 100000.0));
      PropertyValidationCommands.Add(new PropertyValidationCommand("BarOverlapRight"    , -100000.0 , 100000.0));
    }

    #endregion
  }
  #endregion 
}
