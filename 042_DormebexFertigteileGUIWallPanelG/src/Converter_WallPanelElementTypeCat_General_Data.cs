/*
 * Type converter for the ElemTypeCat property. Before every conversion, in either direction, it
 * passes the FtElementType of the PG_GeneralAttrib_Data being edited to the inherited Refresh,
 * then lets the base class convert.
 */
using System;
using System.Globalization;
using System.ComponentModel;

using Dormebex.FertigteileGUI.Converters;
using Dormebex.DordaVik.PG_Data;

namespace Dormebex.FertigteileGUI.WallPanelGUI
{
    public class Converter_WallPanelElementTypeCat_General_Data : Converter_WallPanelElementTypeCat
    {
        public Converter_WallPanelElementTypeCat_General_Data() : base() { }

        public override object ConvertTo(ITypeDescriptorContext context,
           CultureInfo culture, object value, Type destinationType)
        {
            // The check compares exact types. A subclass instance, a null context or a null
            // instance skips Refresh, and the base converts with whatever state it already holds.
            if (context != null && context.Instance != null && context.Instance.GetType() == typeof(PG_GeneralAttrib_Data))
                Refresh(((PG_GeneralAttrib_Data)context.Instance).FtElementType);
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override Object ConvertFrom(ITypeDescriptorContext context,
           CultureInfo culture, Object value)
        {
            if (context != null && context.Instance != null && context.Instance.GetType() == typeof(PG_GeneralAttrib_Data))
                Refresh(((PG_GeneralAttrib_Data)context.Instance).FtElementType);
            return base.ConvertFrom(context, culture, value);
        }
    }
}
