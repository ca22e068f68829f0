/*
 * Declares the shared layout types: default text values, the DormerioPath and PrecastType enums, a
 * view-direction delegate, and IEnumeration.
 */
using System;
using Dormebex.PrecastUnits.Catalog.Layout;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public interface IDefaultDormerioText
    {
        Double DefaultHeight { get;}
        Double DefaultWidth { get;}
        Double DefaultAngle { get;}
        UInt16 DefaultFont { get;}
        UInt16 DefaultThickness { get;}
        UInt16 DefaultColor { get;}
    }

    /// <summary>
    /// These values are cast to int for the native enumerator calls, so their numbers matter.
    /// </summary>
    [System.ComponentModel.TypeConverter(typeof(Converter_DormerioPath))]
    public enum DormerioPath { Standard = 0, Office = 1 };		/* PlotDesign.Standard or PlotDesign.Office dormerio path */
    public enum PrecastType { Slab, Wall, SPU };

    internal delegate void OnChangeViewDirectionDelegate(Boolean bMainDirectionSelected);
    /// <summary>
    /// Queried by the enumeration converters for the cache key and native lookup.
    /// </summary>
    interface IEnumeration
    {
        DormerioPath getDormerioPath();
        int getFileNr();
    }
}
