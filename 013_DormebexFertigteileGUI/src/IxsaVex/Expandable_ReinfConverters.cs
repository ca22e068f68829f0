using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.FertigteileGUI.IxsaVex
{
  /// <summary>Expandable rows of the single-leaf reinforcement; the collapsed row shows no text.</summary>
  internal class Expandable_SingleLeafReinfConverter : ExpandableObjectConverter
  {
    public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
    {
      if (destinationType == typeof(String) && value is PG_SingleLeafReinf_Data)
        return "";
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }

  /// <summary>Expandable rows of the reinforcement type and cover; the collapsed row shows no text.</summary>
  internal class Expandable_PG_Reinf_Converter : ExpandableObjectConverter
  {
    public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
    {
      if (destinationType == typeof(String) && value is PG_Reinf_Data)
        return "";
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }

  /// <summary>Expandable rows of the cross bars (QE); the collapsed row shows no text.</summary>
  internal class Expandable_QEConverter : ExpandableObjectConverter
  {
    public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
    {
      if (destinationType == typeof(String) && value is PG_QE_Data)
        return "";
      return base.ConvertTo(context, culture, value, destinationType);
    }
  }
}
