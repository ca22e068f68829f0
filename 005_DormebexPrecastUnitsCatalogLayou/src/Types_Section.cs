/*
 * Adds the section cell type to the precast layout catalog, plus a pattern size value with its
 * text converter. SectionGeneral extends the located-cell settings with Position and Deep and
 * overrides the base factory methods to build section-specific shell and representation objects.
 * SectionCellEntry exposes the general, shell and representation parts as typed grid rows.
 * PatternDimensions holds a height and width. Converter_PatternDimensions writes it as labelled
 * text such as "H=3; B=3" and reads it back with the label parsing in Converter_Attribute, which
 * also maps between ';'-separated and ','-separated forms.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using Dormebex.TypeConverters;
using Dormebex.NBase.NKonverter;
using Dormebex.BeltaNo.KonverterBase;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.PGContainer;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    /// <summary>
    /// Position defaults to 0.5 and Deep to 0.1; neither setter checks a range.
    /// </summary>
    public class SectionGeneral : LocatedCellGeneral
    {
        public SectionGeneral(PrecastType type) : base(type)
        {
        }

 
        double m_dfPosition = 0.5;
        double m_dfDeep = 0.1;

        [TypeConverter(typeof(Fdouble))]
        [GlobalizedProperty(CategoryId = "9700382_4",
                            CategoryOrder = 6,
                            DisplayNameId = "9700592_1", 
                            DescriptionId = "9700592_2")]
        [PropertyOrder(1)]
        public double Position
        {

            get { return m_dfPosition; }
            set
            {
                m_dfPosition = value;
            }
        }
        //deep
        [TypeConverter(typeof(Fdouble))]
        [GlobalizedProperty(CategoryId = "9700382_4",
                            CategoryOrder = 6, 
                            DisplayNameId = "9700593_1", 
                            DescriptionId = "9700593_2")]
        [PropertyOrder(2)]
        public double Deep
        {
            get { return m_dfDeep; }
            set
            {
                m_dfDeep = value;
            }
        }

        /// <summary>
        /// Overrides of the base factories. Each builds the section variant from the inherited
        /// Projection, and createShell below does the same for the shell.
        /// </summary>
        internal override LocatedCellRepresentation createRepresentation()
        {
            return new SectionRepresentation(Projection);
        }

        internal override LocatedCellShell createShell()
        {
            return new SectionShell(Projection);
        }
    }
    /// <summary>
    /// Each property casts the matching base part (General, Shell, Representation) to its section
    /// type. PropertyOrder lists them in that order.
    /// </summary>
    public class SectionCellEntry : LocatedCellEntry
    {
        public SectionCellEntry(PrecastType type)
            : base(new SectionGeneral(type))
        {
        }

        #region LayoutSettingProperties

        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "9700382_4")]
        [PropertyOrder(1)]
        public SectionGeneral SectionGeneral
        {
            get { return ((SectionGeneral)General); }
        }

        [PropertyOrder(2)]
        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "9700292_1")]
        public SectionShell SectionShell
        {
            get { return ((SectionShell)Shell); }
        }

        [Browsable(true)]
        [GlobalizedProperty(DisplayNameId = "9700481_1")]
        [PropertyOrder(3)]
        public SectionRepresentation SectionRepresentation
        {
            get { return (SectionRepresentation)Representation; }
        }
        #endregion LayoutSettingProperties
    }

    [TypeConverter(typeof(Converter_PatternDimensions))]
    public class PatternDimensions : DynamicTypeDescriptor
    {
        /// <summary>
        /// Defaults are 3.0 by 3.0. ToString goes through Converter_PatternDimensions, so the grid
        /// shows the labelled form.
        /// </summary>
        public PatternDimensions() : base()
        {
            m_Height = 3.0;
            m_Width = 3.0;
            ResourceManager = Resources.ResourceManager;
        }

        // Methods needed for Pattern
        public override string ToString()
        {
            return TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertToString(this);
        }

        #region Global properties

        double m_Height;
        double m_Width;

        [PropertyOrder(0)]
        [TypeConverter(typeof(Fdouble))]
        [GlobalizedProperty(DisplayNameId = "9700496_1", DescriptionId = "9700496_2")]
        public double Height
        {
            get { return m_Height; }
            set { m_Height = value; }
        }

        [GlobalizedProperty(DisplayNameId = "9700497_1", DescriptionId = "9700497_2")]
        [TypeConverter(typeof(Fdouble))]
        [PropertyOrder(1)]
        public double Width
        {
            get { return m_Width; }
            set { m_Width = value; }
        }

        #endregion Global properties
    }

    // end PatternDim

    #region Converters

    abstract class Converter_Attribute : ExpandableObjectConverter
    {
        // shared string
        protected const string SEPARATOR = ";";

        public Converter_Attribute()
            : base()
        {
        }

        /// <summary>
        /// Finds label anywhere in buffer, ignoring case because both are upper-cased. It returns
        /// the upper-cased text after the label up to the next ';', trimmed and cut at the first
        /// space. Example: in "H=2.5; B=4", "B=" is found at index 7 with no ';' after it, so "4"
        /// is returned. "H=" is found at 0, and the ';' at 5 limits the result to "2.5". A missing
        /// label throws WarningException.
        /// </summary>
        string getAttribute(string buffer, string label)
        {
            string upperBuffer = buffer.ToUpper();
            int index = upperBuffer.IndexOf(label.ToUpper());
            if (index == -1)
            {
                throw new WarningException("Attribute not found!");
            }

            int indexOfSeparator = upperBuffer.IndexOf(SEPARATOR, index);

            if (indexOfSeparator == -1)
            {
                upperBuffer = upperBuffer.Substring(index + label.Length);
            }
            else
            {
                upperBuffer = upperBuffer.Substring(index + label.Length, indexOfSeparator - index - label.Length);
            }

            upperBuffer = upperBuffer.Trim();
            indexOfSeparator = upperBuffer.IndexOf(" ");
            if (indexOfSeparator >= 0)
            {
                upperBuffer = upperBuffer.Substring(0, indexOfSeparator);
            }
            return upperBuffer;
        }

        /// <summary>
        /// Only a missing label falls back to defValue. Exceptions from the number conversion are
        /// not caught here.
        /// </summary>
        public double getDouble(string buffer, string label, double defValue)
        {
            try
            {
                string val = getAttribute(buffer, label);
                return NBaseKonverter.doubleStringToDouble(val);
            }
            catch (WarningException e)
            {
                System.Diagnostics.Debug.Print("Warning:" + e.ToString());
                return defValue;
            }
        }

        /// <summary>
        /// FormatException and OverflowException from UInt16.Parse are not WarningException and
        /// propagate. Only a missing label yields defValue.
        /// </summary>
        public ushort getUShort(string buffer, string label, ushort defValue)
        {
            try
            {
                string val = getAttribute(buffer, label);
                return System.UInt16.Parse(val);
            }
            catch (WarningException e)
            {
                System.Diagnostics.Debug.Print("Warning:" + e.ToString());
                return defValue;
            }
        }

        /// <summary>
        /// Decimal commas become dots first, then ';' separators become commas. The order matters:
        /// swapping the steps would turn the new separators into dots. Example: "H=2,5; B=4"
        /// becomes "H=2.5, B=4".
        /// </summary>
        public static string toDormerioString(string str)
        {
            str = str.Replace(",", ".");
            str = str.Replace(";", ",");
            return str;
        }

        /// <summary>
        /// Maps separators back only: every ',' becomes ';' and dots stay dots, so "H=2.5, B=4"
        /// gives "H=2.5; B=4".
        /// </summary>
        public static string fromDormerioString(string str)
        {
            str = str.Replace(",", ";"); ;
            return str;
        }
    }	// Converter_Attribute

    /// <summary>
    /// Text form: "H=" with the height and "B=" with the width, joined by "; ".
    /// </summary>
    class Converter_PatternDimensions : Converter_Attribute
    {
        private const string HEIGHT_SGN = "H=";
        private const string WIDTH_SGN = "B=";

        public Converter_PatternDimensions()
            : base()
        {
        }

        public override bool GetCreateInstanceSupported(ITypeDescriptorContext context)
        {
            // The grid sets the rows on the dimensions themselves: Mono's grid keeps the rows
            // read-only under a row that is made anew, since this row takes no text.
            return false;
        }

        /// <summary>
        /// Reads Height and Width from propertyValues by name and unboxes both as double.
        /// </summary>
        public override object CreateInstance
            (ITypeDescriptorContext context, IDictionary propertyValues)
        {
            PatternDimensions dim = new PatternDimensions();
            dim.Height = (double)propertyValues["Height"];
            dim.Width = (double)propertyValues["Width"];
            return dim;
        }

        /// <summary>
        /// String conversion is offered only when no context is given, in this direction and in
        /// CanConvertTo. With a context, both return false.
        /// </summary>
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType)
        {
            if (context == null)
            {
                if (sourceType == typeof(string))
                {
                    return true;
                }
            }
            return false;
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            if (context == null)
            {
                if (destinationType == typeof(string))
                {
                    return true;
                }
            }
            return false;

        }

        /// <summary>
        /// Reads each value by its label. A missing label yields 0.0, not the constructor's 3.0, so
        /// "H=2.5" gives Height 2.5 and Width 0.
        /// </summary>
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (value is string)
            {
                PatternDimensions dim = new PatternDimensions();

                dim.Height = getDouble((string)value, HEIGHT_SGN, 0.0);
                dim.Width = getDouble((string)value, WIDTH_SGN, 0.0);
                return dim;
            }
            return base.ConvertFrom(context, culture, value);
        }

        /// <summary>
        /// Text is built only with a null context; otherwise the empty string is returned. Each
        /// positive value is written as its label, the value in current-culture format, ';' and a
        /// space. Non-positive values are left out. The trailing "; " is then cut off: Height 3 and
        /// Width 3 give "H=3; B=3", and Height 0 with Width 2 gives "B=2".
        /// </summary>
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType)
        {
            if (destType == typeof(string) && value is PatternDimensions)
            {
                string buffer = string.Empty;
                if (context == null)
                {
                    PatternDimensions pd = (PatternDimensions)value;
                    if (pd.Height > 0.0)
                    {
                        buffer += HEIGHT_SGN + pd.Height.ToString() + SEPARATOR + " ";
                    }
                    if (pd.Width > 0.0)
                    {
                        buffer += WIDTH_SGN + pd.Width.ToString() + SEPARATOR + " ";
                    }
                    if (buffer.Length > 0)
                    {
                        buffer = buffer.Substring(0, buffer.Length - 2);
                    }
                }
                return buffer;
            }
            return base.ConvertTo(context, culture, value, destType);
        }
    }	// Converter_PatternDimensions

    #endregion Converters
}
