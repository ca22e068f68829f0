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
using Dormebex.PropertyGrid.Structs;

#endregion

namespace Dormebex.FertigteileGUI.IxsaVex
{
  #region Description

  /// <summary>
  /// Collapsed row shows an empty string instead of the type name.
  /// </summary>
  internal class Expandable_BarOverlapConverter : ExpandableObjectConverter
  {
    public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
    {
      if (destinationType == typeof(String) && value is PG_BarOverlap_Data)
      {
        return "";
      }
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }

#if BAROVERLAP_PG_DATA // second copy of PG_BarOverlap_Data: IxsaVex/PG_BarOverlap_Data.cs is the fuller one and is built
  /// <summary>
  /// Plain holder for the four edge overhangs. It has no command or validation lists, so no range
  /// check is applied to these values here.
  /// </summary>
  [TypeConverter(typeof(Expandable_BarOverlapConverter))]
  [GlobalizedType(BaseName = "IxsaVexStringTable")]
  public class PG_BarOverlap_Data
  {
    private Double  m_Bottom;
    private Double  m_Top;
    private Double  m_Left;
    private Double  m_Right;

    // standard constructor
    public PG_BarOverlap_Data()
    {
      m_Bottom  = 0.0;
      m_Top     = 0.0;
      m_Left    = 0.0;
      m_Right   = 0.0;
    }

    // copy constructor
    public PG_BarOverlap_Data(PG_BarOverlap_Data orig_object)
    {
      m_Bottom  = orig_object.Bottom;
      m_Top     = orig_object.Top;
      m_Left    = orig_object.Left;
      m_Right   = orig_object.Right;
    }

    /// <summary>
    /// Display metadata matches the overhang properties in PG_BendingAll_Data, so both show the
    /// same labels and bitmaps.
    /// </summary>
    [PropertyOrder(0)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [GlobalizedProperty(DisplayNameId = "IDS_EISENUEBERSTAND_UNTEN", DescriptionId = "IDS_EISENUEBERSTAND_UNTEN_DESC", CategoryOrder = 1)]
    [TypeConverter(typeof(Converter_Dimension))]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_unten)]
    public Double Bottom
    {
      get {return m_Bottom;} 
      set {m_Bottom = value;}
    }

    [TypeConverter(typeof(Converter_Dimension))]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyOrder(1)]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_oben)]
    [GlobalizedProperty(DisplayNameId    = "IDS_EISENUEBERSTAND_OBEN",
                        DescriptionId    = "IDS_EISENUEBERSTAND_OBEN_DESC",
                        CategoryOrder    = 1)]
    public Double Top
    {
      get {return m_Top;} 
      set {m_Top = value;}
    }

    [GlobalizedProperty(DisplayNameId = "IDS_EISENUEBERSTAND_LINKS", DescriptionId = "IDS_EISENUEBERSTAND_LINKS_DESC", CategoryOrder = 1)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertyOrder(2)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_links)]
    [TypeConverter(typeof(Converter_Dimension))]
    public Double Left
    {
      get {return m_Left;} 
      set {m_Left = value;}
    }

    [GlobalizedProperty(DisplayNameId = "IDS_EISENUEBERSTAND_RECHTS",
                       DescriptionId = "IDS_EISENUEBERSTAND_RECHTS_DESC",
                       CategoryOrder = 1)]
    [PropertyOrder(3)]
    [Editor(typeof(Editor_PaintBitmap), typeof(UITypeEditor))]
    [PropertyDecPlaces(DecimalPlaces = 3)]
    [PropertyGrResourcesType(GrResourcesType.NemFert24_Eisenuerbstand_rechts)]
    [TypeConverter(typeof(Converter_Dimension))]
    public Double Right
    {
      get {return m_Right;} 
      set {m_Right = value;}
    }
  }
#endif
  #endregion 
}
