/*
 * Supplies property-grid type converters and editors for layout settings. Converter_Length shows a
 * double with a unit symbol appended. It also parses text that may end in a unit symbol and scales
 * the number into its own fixed unit; a nested enum converter supplies the symbol strings.
 * Converter_Enumeration and its label-style and symbol subclasses build an int-to-name list from a
 * native enumerator chosen by the edited object's DormerioPath and file number, and refresh that
 * list before each conversion or query. The Editor_Enumeration classes paint a 16x16 icon beside
 * such values: one shared off image for key 0, and a per-subclass image otherwise.
 */
using System;
using System.Text;
using System.Linq;
using System.Collections;
using System.Collections.Generic;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    /// <summary>
    /// Converts between a double held in the unit given at construction and its display text.
    /// </summary>
    public class Converter_Length : System.ComponentModel.DoubleConverter
    {
        public enum UnitLength { mm = 1, cm = 2, dm = 3, m = 4}  // tags used as index => do not change order!
        /// <summary>
        /// Target unit: ConvertTo labels values with its symbol, and ConvertFrom scales typed input
        /// into it.
        /// </summary>
        private UnitLength m_Unit;

        public Converter_Length(UnitLength value)
        {
            m_Unit = value;
        }
        /// <summary>
        /// Returns how many of the unit make one metre (mm 1000, cm 100, dm 10, m 1), so Factor(a)
        /// / Factor(b) turns a value in b into a value in a; any other enum value throws.
        /// </summary>
        private double Factor(UnitLength value)
        {
            switch (value)
            {
                case UnitLength.mm: return 1000;
                case UnitLength.cm: return 100;
                case UnitLength.dm: return 10;
                case UnitLength.m: return 1;
                default: throw new ArgumentOutOfRangeException();
            }
        }
        /// <summary>
        /// Looks up the display symbol through a new Converter_UnitLength on each call.
        /// </summary>
        private string Symbol(UnitLength value)
        {
            Converter_UnitLength converter = new Converter_UnitLength();
            return converter.ConvertToString(value);
        }

        public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext context, Type destinationType)
        {
            return destinationType == typeof(string);
        }
        public override object ConvertTo(
            System.ComponentModel.ITypeDescriptorContext context, 
            System.Globalization.CultureInfo culture, 
            object value, 
            Type destinationType)
        {
            // Only doubles get the suffix: 2.5 with m_Unit = m becomes the base text for 2.5
            // followed by " m"; any other value goes straight to DoubleConverter.
            if (destinationType == typeof(string) && value is Double)
            {
                string result;
                result = (string)base.ConvertTo(context, culture, value, destinationType);
                result = result + " " + Symbol(m_Unit);
                return result;
            }
            else
            {
                return base.ConvertTo(context, culture, value, destinationType);
            }
        }

        public override bool CanConvertFrom(System.ComponentModel.ITypeDescriptorContext context,Type sourceType)
        {
            return sourceType == typeof(string);
        }
        public override object ConvertFrom(
            System.ComponentModel.ITypeDescriptorContext context,
            System.Globalization.CultureInfo culture, 
            object value)
        {
            object result = null;
            if (value is string)
            {
                Converter_UnitLength unitLength = new Converter_UnitLength();
                // Symbols arrive longest first, so "mm" is tested before "m"; otherwise "5 mm"
                // would match "m" and leave "5 m" as the number text.
                string[] unitLengthStrings = unitLength.sortedUnits();
                // Stays 1 when no symbol matches, so a bare number is taken as already being in
                // m_Unit.
                double factor = 1;
                string s = ((string)value).Trim();
                // Only the first matching suffix, which is the longest, is stripped.
                for (int i = 0; i < unitLengthStrings.Length; i++)
                    if (s.EndsWith(unitLengthStrings[i]))
                    {
                        s = s.Remove(s.Length - unitLengthStrings[i].Length);
                        // Scales from the typed unit into m_Unit: with m_Unit = m, "25 cm" gives 1
                        // / 100 = 0.01 and a result of 0.25; with m_Unit = mm, "2 m" gives 1000
                        // and a result of 2000.
                        factor = Factor(m_Unit) / Factor((UnitLength)unitLength.ConvertFromString(unitLengthStrings[i]));
                        break;
                    }
                // The remaining text, which may keep the space before the symbol, is parsed by
                // NBaseKonverter.doubleStringToDouble rather than with the culture argument.
                result = factor * Dormebex.NBase.NKonverter.NBaseKonverter.doubleStringToDouble(s);
            }
            else
            {
                result = base.ConvertFrom(context, culture, value);
            }

            // Both the parsed value and the base result pass through
            // DynamicPropertyDescriptor.Validate with the context before they are returned.
            return Dormebex.PropertyGrid.Descriptor.DynamicPropertyDescriptor.Validate(result, context);
        }

        /// <summary>
        /// Enum-to-string converter for UnitLength whose registered pairs supply the symbol text
        /// used by Symbol and ConvertFrom.
        /// </summary>
        internal class Converter_UnitLength : Dormebex.TypeConverters.Converter_EnumString
        {
            public Converter_UnitLength()
                : base(typeof(UnitLength))
            {
                addPair(UnitLength.mm, Resources.getStringCatalog(9701327, "mm", 1));
                addPair(UnitLength.cm, Resources.getStringCatalog(9701327, "cm", 2));
                addPair(UnitLength.dm, Resources.getStringCatalog(9701327, "dm", 3));
                addPair(UnitLength.m, Resources.getStringCatalog(9701327, "m", 4));
            }
            /// <summary>
            /// Returns each standard value's display string, sorted by descending length with an
            /// exchange sort. Ties get no fixed order, which does no harm because two different
            /// symbols of equal length cannot both end the same text.
            /// </summary>
            public string[] sortedUnits()
            {
                ICollection values = this.GetStandardValues();
                int n = values.Count;
                string[] names = new string[n];
                UnitLength[] units = new UnitLength[n];
                // The standard values must be UnitLength members, because CopyTo into the typed
                // array throws otherwise.
                values.CopyTo(units, 0);
                for (int i = 0; i < n; i++)
                    names[i] = ConvertToString(units[i]);

                for (int i = 0; i < n - 1; i++)
                    for (int j = i + 1; j < n; j++)
                        if (names[i].Length < names[j].Length)
                        {
                            String s = names[i];
                            names[i] = names[j];
                            names[j] = s;
                        }
                return names;
            }
        }
    }

    /// <summary>
    /// Fixes the unit to metres with a parameterless constructor, so the type can be named in a
    /// TypeConverter attribute.
    /// </summary>
    public class Converter_Length_m : Converter_Length
    {
        public Converter_Length_m() 
            : base(UnitLength.m)
        {}
    }

    /// <summary>
    /// Int-keyed name list filled from a native enumerator and cached per DormerioPath and file
    /// number of the edited object. Subclasses choose the enumerator through getEnumerator and may
    /// remap the file number through getFileNr.
    /// </summary>
    abstract class Converter_Enumeration : TypeConverters.Converter_Int32String
    {
        public Converter_Enumeration()
        { }

        #region Private data members
        /// <summary>
        /// -1 means no list is loaded yet. A file number remapped to -1 therefore causes a rebuild,
        /// down to the placeholder alone, on every call.
        /// </summary>
        private int m_FileNr = -1;
        DormerioPath m_DormerioPath;
        #endregion

        #region Protected access methods
        /// <summary>
        /// Returns a native enumerator handle for the path and file number. A handle of 0 is
        /// treated as having no items, and any other handle is read and released in
        /// resetStandardValues.
        /// </summary>
        protected abstract int getEnumerator(int dormerioPath, int FileNr);
        #endregion

        #region Overrides
        /// <summary>
        /// Each override refreshes the list from the context first, so the values shown, parsed and
        /// validated follow the object being edited.
        /// </summary>
        public override System.ComponentModel.TypeConverter.StandardValuesCollection GetStandardValues(System.ComponentModel.ITypeDescriptorContext context)
        {
            resetStandardValues(context);
            return base.GetStandardValues(context);
        }

        public override Object ConvertFrom(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, Object value)
        {
            resetStandardValues(context);
            return base.ConvertFrom(context, culture, value);
        }
        
        public override Object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo culture, Object value, Type destType)
        {
            resetStandardValues(context);
            return base.ConvertTo(context, culture, value, destType);
        }

        public override bool IsValid(System.ComponentModel.ITypeDescriptorContext context, Object value)
        {
            resetStandardValues(context);
            return base.IsValid(context, value);
        }
        #endregion

        protected virtual DormerioPath getDormerioPath(IEnumeration style)
        {
            return style.getDormerioPath();
        }
        protected virtual int getFileNr(IEnumeration style)
        {
            return style.getFileNr();
        }

        #region Output
        /// <summary>
        /// These three native functions read whichever enumerator handle getEnumerator returned,
        /// label-style or symbol: item count, item text with key, and release.
        /// </summary>
        [System.Runtime.InteropServices.DllImport("LayoutSettingsVw.dll", EntryPoint="?getLabelStyleEnumeratorSize@@YAHH@Z", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern int getLabelStyleEnumeratorSize (
            int enumerator);
        [System.Runtime.InteropServices.DllImport("LayoutSettingsVw.dll", EntryPoint="?getLabelStyleEnumeratorItem@@YAHHHPADH@Z", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern int getLabelStyleEnumeratorItem (
            int enumerator,
            int item,
            System.Text.StringBuilder lpString,
            int nMaxCount);
        [System.Runtime.InteropServices.DllImport("LayoutSettingsVw.dll", EntryPoint="?releaseLabelStyleEnumerator@@YAXH@Z", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern void releaseLabelStyleEnumerator (
            int enumerator);
        #endregion

        /// <summary>
        /// Rebuilds the pairs only when the context instance implements IEnumeration and nothing is
        /// cached yet or its path or file number differs from the cached pair. With a null context
        /// or another instance type, the previous list stays.
        /// </summary>
        private void resetStandardValues(System.ComponentModel.ITypeDescriptorContext context)
        {
            if (context != null && context.Instance is IEnumeration)
            {
                IEnumeration style = (IEnumeration)context.Instance;
                if (m_FileNr == -1 || m_DormerioPath != getDormerioPath(style) || m_FileNr != getFileNr(style))
                {
                    m_DormerioPath = getDormerioPath(style);
                    m_FileNr = getFileNr(style);
                    resetPairs();
                    // Key 0 is the first entry of every rebuilt list; the editors draw the off
                    // image for this key.
                    addPair(0, "---");
                    // A negative file number leaves the placeholder as the only entry.
                    if (m_FileNr >= 0)
                    {
                        int enumerator = getEnumerator((int)m_DormerioPath, m_FileNr);
                        if (enumerator != 0)
                        {
                            int nCount = getLabelStyleEnumeratorSize(enumerator);
                            for (int i = 0; i < nCount; i++)
                            {
                                // A fresh buffer is used per item, with the same 255 passed as the
                                // maximum count.
                                System.Text.StringBuilder sb = new System.Text.StringBuilder();
                                sb.Capacity = 255;
                                // The native call returns the item's key and writes its name into
                                // sb.
                                int key = getLabelStyleEnumeratorItem(enumerator, i, sb, 255);
                                addPair(key, sb.ToString());
                            }
                            // The handle is released once all items have been read.
                            releaseLabelStyleEnumerator(enumerator); 
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Uses the label-style native enumerator, which takes both the path and the file number.
    /// </summary>
    class Converter_LabelStyle : Converter_Enumeration
    {
        public Converter_LabelStyle()
        {}
 
        #region Output
        [System.Runtime.InteropServices.DllImport("LayoutSettingsVw.dll", EntryPoint="?getLabelStyleEnumerator@@YAHHH@Z", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern int getLabelStyleEnumerator (
            int dormerioPath,
            int FileNr);
        #endregion

        protected override int getEnumerator(int dormerioPath, int FileNr)
        {
            return getLabelStyleEnumerator(dormerioPath, FileNr);
        }
    }

    class Converter_LabelStyleFile : Converter_LabelStyle
    {
        public Converter_LabelStyleFile()
        { }

        /// <summary>
        /// Always lists the label styles of file number 0, whatever file the edited object names.
        /// </summary>
        protected override int getFileNr(IEnumeration style)
        {
            return 0;
        }
    }

    class Converter_LabelStyleEntry : Converter_LabelStyle
    {
        public Converter_LabelStyleEntry()
        { }

        /// <summary>
        /// Passes the object's file number through but turns 0 into -1, so an object on file 0 gets
        /// only the "---" entry.
        /// </summary>
        protected override int getFileNr(IEnumeration style)
        {
            int nFileNr = base.getFileNr(style);
            return nFileNr != 0 ? nFileNr : -1;
        }
    }

    /// <summary>
    /// Paints a small icon beside enumeration values in the grid. The off image is loaded once in
    /// the static constructor and shared by all subclasses.
    /// </summary>
    abstract class Editor_Enumeration : System.Drawing.Design.UITypeEditor
    {
        static Editor_Enumeration()
        {
            IntPtr bitmap = Dormebex.Interfaces.NemAll_GrResources.getGDIBitmap(Dormebex.Interfaces.NA_BitmapSize.BITMAP_16x16,
                                                                                  Dormebex.Interfaces.GrResourcesType.RT_BITMAP_OFF,
                                                                                  System.Drawing.SystemColors.Window);
            // FromHbitmap copies the pixels into a managed image, so the GDI handle is deleted
            // right after.
            m_OffImage = System.Drawing.Image.FromHbitmap(bitmap);
            Dormebex.Interfaces.gdi32.DeleteObject(bitmap);
        }

        public override bool GetPaintValueSupported(System.ComponentModel.ITypeDescriptorContext context)
        {
            return true;
        }

        public override void PaintValue(System.Drawing.Design.PaintValueEventArgs e)
        {
            // The value must be a boxed int, as the Converter_Enumeration keys are.
            int value = (int)e.Value;
            int nDimension;
            // The icon is drawn square at the top-left of the cell: bounds of 20 x 16 give a 16 x
            // 16 image.
            nDimension = Math.Min(e.Bounds.Height, e.Bounds.Width);
            // Key 0, the "---" placeholder, shows the off image; every other key shows the
            // subclass image.
            if (value == 0)
                e.Graphics.DrawImage(m_OffImage, e.Bounds.X, e.Bounds.Y, nDimension, nDimension);
            else
                e.Graphics.DrawImage(ValueImage, e.Bounds.X, e.Bounds.Y, nDimension, nDimension);
            // Removes the painted cell from the clip region, so later drawing on this Graphics
            // leaves the icon untouched.
            e.Graphics.SetClip(e.Bounds, System.Drawing.Drawing2D.CombineMode.Exclude);
        }

        /// <summary>
        /// Image for non-zero values, supplied by each subclass from its own static field.
        /// </summary>
        public abstract System.Drawing.Image ValueImage
        {
            get;
        }
        #region Private data members
        static System.Drawing.Image m_OffImage;
        #endregion
    }

    class Editor_LabelStyleFile : Editor_Enumeration
    {
        /// <summary>
        /// Loads the label-style file icon once, then copies it and deletes the GDI handle as the
        /// base class does.
        /// </summary>
        static Editor_LabelStyleFile()
        {
            IntPtr bitmap = Dormebex.Interfaces.NemAll_GrResources.getGDIBitmap(Dormebex.Interfaces.NA_BitmapSize.BITMAP_16x16,
                                                               Dormebex.Interfaces.GrResourcesType.LST_STYLE_FILE,
                                                               System.Drawing.SystemColors.Window);
            m_ValueImage = System.Drawing.Image.FromHbitmap(bitmap);
            Dormebex.Interfaces.gdi32.DeleteObject(bitmap);
        }
        public override System.Drawing.Image ValueImage
        {
            get { return m_ValueImage; }
        }

        #region Private data members
        static System.Drawing.Image m_ValueImage;
        #endregion
    }

    class Editor_LabelStyleEntry : Editor_Enumeration
    {
        /// <summary>
        /// Same loading pattern as the base class, for the label-style entry icon.
        /// </summary>
        static Editor_LabelStyleEntry()
        {
            IntPtr bitmap = Dormebex.Interfaces.NemAll_GrResources.getGDIBitmap(Dormebex.Interfaces.NA_BitmapSize.BITMAP_16x16,
                                                               Dormebex.Interfaces.GrResourcesType.LST_STYLE_ENTRY,
                                                               System.Drawing.SystemColors.Window);
            m_ValueImage = System.Drawing.Image.FromHbitmap(bitmap);
            Dormebex.Interfaces.gdi32.DeleteObject(bitmap);
        }

        public override System.Drawing.Image ValueImage
        {
            get { return m_ValueImage; }
        }
        #region Private data members
        static System.Drawing.Image m_ValueImage;
        #endregion
    }

    /// <summary>
    /// Uses the symbol native enumerator, which takes only the file number. DormerioPath is ignored
    /// for the lookup but still checked by the cache, so a path change reloads the same list.
    /// </summary>
    class Converter_Symbol : Converter_Enumeration
    {
        public Converter_Symbol()
        { }

        #region Output
        [System.Runtime.InteropServices.DllImport("LayoutSettingsVw.dll", EntryPoint = "?getSymbolEnumerator@@YAHH@Z", CallingConvention = System.Runtime.InteropServices.CallingConvention.Cdecl)]
        private static extern int getSymbolEnumerator(
            int FileNr);
        #endregion
        protected override int getEnumerator(int dormerioPath, int FileNr)
        {
            return getSymbolEnumerator(FileNr);
        }
    }

    class Converter_SymbolFile : Converter_Symbol
    {
        public Converter_SymbolFile()
        { }

        /// <summary>
        /// Always lists the symbols of file number 0.
        /// </summary>
        protected override int getFileNr(IEnumeration style)
        {
            return 0;
        }
    }

    class Converter_SymbolEntry : Converter_Symbol
    {
        public Converter_SymbolEntry()
        { }

        /// <summary>
        /// Maps file number 0 to -1, so only "---" is offered; other numbers pass through.
        /// </summary>
        protected override int getFileNr(IEnumeration style)
        {
            int nFileNr = base.getFileNr(style);
            return nFileNr != 0 ? nFileNr : -1;
        }
    }

    class Editor_SymbolFile : Editor_Enumeration
    {
        /// <summary>
        /// Same loading pattern as the base class, for the symbol file and symbol entry icons.
        /// </summary>
        static Editor_SymbolFile()
        {
            IntPtr bitmap = Dormebex.Interfaces.NemAll_GrResources.getGDIBitmap(Dormebex.Interfaces.NA_BitmapSize.BITMAP_16x16,
                                                               Dormebex.Interfaces.GrResourcesType.SYMBOL_FILE,
                                                               System.Drawing.SystemColors.Window);
            m_ValueImage = System.Drawing.Image.FromHbitmap(bitmap);
            Dormebex.Interfaces.gdi32.DeleteObject(bitmap);
        }
        public override System.Drawing.Image ValueImage
        {
            get { return m_ValueImage; }
        }
        #region Private data members
        static System.Drawing.Image m_ValueImage;
        #endregion
    }

    class Editor_SymbolEntry : Editor_Enumeration
    {
        static Editor_SymbolEntry()
        {
            IntPtr bitmap = Dormebex.Interfaces.NemAll_GrResources.getGDIBitmap(Dormebex.Interfaces.NA_BitmapSize.BITMAP_16x16,
                                                               Dormebex.Interfaces.GrResourcesType.SYMBOL_ENTRY,
                                                               System.Drawing.SystemColors.Window);
            m_ValueImage = System.Drawing.Image.FromHbitmap(bitmap);
            Dormebex.Interfaces.gdi32.DeleteObject(bitmap);
        }

        public override System.Drawing.Image ValueImage
        {
            get { return m_ValueImage; }
        }

        #region Private data members
        static System.Drawing.Image m_ValueImage;
        #endregion
    }
}
