using System;
using System.ComponentModel;
using System.Globalization;

namespace Dormebex.FertigteileGUI.IxsaVex
{
  /// <summary>
  /// Collapsed row shows an empty string instead of the type name. (The converter of the left-out
  /// BarOverlap_PG.cs, whose PG_BarOverlap_Data is the thinner copy.)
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
}
