/*
 * Provides four property-grid converters, each mapping one enum to localized display texts and
 * back. Each converter builds two parallel arrays in its constructor: texts from
 * SteelProfileDlg.STR_TABLE, and the enum values at the same index. It then wraps the enum array
 * as an exclusive set of standard values, so a grid offers only those entries. ConvertTo and
 * ConvertFrom search the arrays by index when a context is supplied, and otherwise defer to
 * StringConverter. Adding a value means growing both arrays and the hard-coded loop bounds
 * together.
 */
#region Using directives

using System;
using System.Text;

using System.ComponentModel;

#endregion

namespace Dormebex.FertigteileGUI.SteelProfileGUI
{
    #region AnchorageToBorderTypStr Class

    /// <summary>
    /// Translates the four AnchorageToBorderTyp values to texts and back.
    /// </summary>
    public class AnchorageToBorderTypStr : StringConverter
    {
        #region Constructor

        public AnchorageToBorderTypStr()
        {
            // Both arrays have length 4, and the loops in ConvertTo and ConvertFrom hard-code 4 to
            // match.
            m_str = new string[4];
            m_int = new AnchorageToBorderTyp[4];

            // The texts are fetched once here, so the converter keeps the strings the table
            // returned at construction time.
            m_str[0] = SteelProfileDlg.STR_TABLE.GetString("IDS_WECHSEL_BIS_RAND_NEIN");
            m_str[1] = SteelProfileDlg.STR_TABLE.GetString("IDS_WECHSEL_BIS_RAND_LINKS");
            m_str[2] = SteelProfileDlg.STR_TABLE.GetString("IDS_WECHSEL_BIS_RAND_RECHTS");
            m_str[3] = SteelProfileDlg.STR_TABLE.GetString("IDS_WECHSEL_BIS_RAND_BEID");

            m_int[0] = AnchorageToBorderTyp.nein;
            m_int[1] = AnchorageToBorderTyp.links;
            m_int[2] = AnchorageToBorderTyp.rechts;
            m_int[3] = AnchorageToBorderTyp.beidseitig;

            // The collection is built from m_int, so the standard values appear in this array
            // order: nein first, beidseitig last.
            svc = new TypeConverter.StandardValuesCollection(m_int);
        }

        #endregion  //   Constructor

        #region implementation of the abstract members

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return svc;
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            // Returning true limits input to the listed values rather than free text.
            return true;
        }

        #region Converter

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            // The lookup runs only for a string target, an AnchorageToBorderTyp value and a
            // non-null context. For example, links matches index 1 and returns m_str[1].
            if (destinationType == typeof(string) && value is AnchorageToBorderTyp && context != null)
            {
                for (int i = 0; i < 4; i++)
                    if (((AnchorageToBorderTyp)value).CompareTo(m_int[i]) == 0)
                        return m_str[i];
            }
            // Any other case, including a null context, goes to the base, which yields the enum
            // member's ToString name rather than the localized text.
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (value is string && context != null)
            {
                for (int i = 0; i < 4; i++)
                {
                    // string.CompareTo compares culture-sensitively, and the first equal entry
                    // wins.
                    if (((string)value).CompareTo(m_str[i]) == 0)
                        return m_int[i];
                }
            }
            // StringConverter returns a string input unchanged, so an unmatched or context-less
            // text comes back as a string, not as an enum value.
            return base.ConvertFrom(context, culture, value);
        }

        #endregion  //   Converter

        #endregion  //   implementation of the abstract members

        #region Member Variables

        /// <summary>
        /// Parallel arrays: m_str[i] is the display text for m_int[i], and svc wraps m_int.
        /// </summary>
        private string[] m_str;
        private AnchorageToBorderTyp[] m_int;
        private TypeConverter.StandardValuesCollection svc;

        #endregion //  Member Variables
    }   //  class AnchorageToBorderTypStr

    #endregion  //   AnchorageToBorderTypStr Class


    #region NmFtTrimmerTypeStr Class

    /// <summary>
    /// The same pattern for NmFtTrimmerType, with three entries: Fixtures, Steelprofile and Girder.
    /// </summary>
    public class NmFtTrimmerTypeStr : StringConverter
    {
        #region Constructor

        public NmFtTrimmerTypeStr()
        {
            // Length 3 here; the loops in both conversions use 3.
            m_str = new string[3];
            m_int = new NmFtTrimmerType[3];

            m_str[0] = SteelProfileDlg.STR_TABLE.GetString("IDS_OEFF_WECHSEL_TYP_FIXTURE");
            m_str[1] = SteelProfileDlg.STR_TABLE.GetString("IDS_OEFF_WECHSEL_TYP_STAHLPROFIL");
            m_str[2] = SteelProfileDlg.STR_TABLE.GetString("IDS_OEFF_WECHSEL_TYP_GITTER");

            m_int[0] = NmFtTrimmerType.NmFtTrimmerType_Fixtures;
            m_int[1] = NmFtTrimmerType.NmFtTrimmerType_Steelprofile;
            m_int[2] = NmFtTrimmerType.NmFtTrimmerType_Girder;

            // The standard values follow this order, so Fixtures is listed first.
            svc = new TypeConverter.StandardValuesCollection(m_int);
        }

        #endregion  //   Constructor

        #region implementation of the abstract members

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return svc;
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            return true;
        }

        #region Converter

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            // With a null context, the base returns the enum member's name instead of the
            // localized text.
            if (destinationType == typeof(string) && value is NmFtTrimmerType && context != null)
            {
                for (int i = 0; i < 3; i++)
                    if (((NmFtTrimmerType)value).CompareTo(m_int[i]) == 0)
                        return m_str[i];
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (value is string && context != null)
            {
                for (int i = 0; i < 3; i++)
                {
                    // A text equal to none of the three falls through to the base and stays a
                    // string.
                    if (((string)value).CompareTo(m_str[i]) == 0)
                        return m_int[i];
                }
            }
            return base.ConvertFrom(context, culture, value);
        }

        #endregion  //   Converter

        #endregion  //   implementation of the abstract members

        #region Member Variables

        private string[] m_str;
        private NmFtTrimmerType[] m_int;
        private TypeConverter.StandardValuesCollection svc;

        #endregion //  Member Variables
    }   //  class NmFtTrimmerTypeStr

    #endregion  //   NmFtTrimmerTypeStr Class


    #region NmFtWallAnchorblockDistanceStr Class

    /// <summary>
    /// The same pattern for NmFtWallAnchorblockDistance, with two entries: Grid and Divisor.
    /// </summary>
    public class NmFtWallAnchorblockDistanceStr : StringConverter
    {
        #region Constructor

        public NmFtWallAnchorblockDistanceStr()
        {
            // Length 2 here, matching the loop bound of 2 in both conversions.
            m_str = new string[2];
            m_int = new NmFtWallAnchorblockDistance[2];

            m_str[0] = SteelProfileDlg.STR_TABLE.GetString("IDS_VERANKERS_RASTER");
            m_str[1] = SteelProfileDlg.STR_TABLE.GetString("IDS_VERANKERS_PUNKT");

            m_int[0] = NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Grid;
            m_int[1] = NmFtWallAnchorblockDistance.NmFtWallAnchorblockDistance_Divisor;

            // Grid comes first in the standard values, Divisor second.
            svc = new TypeConverter.StandardValuesCollection(m_int);
        }

        #endregion  //   Constructor

        #region implementation of the abstract members

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return svc;
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            return true;
        }

        #region Converter

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value is NmFtWallAnchorblockDistance && context != null)
            {
                for (int i = 0; i < 2; i++)
                    if (((NmFtWallAnchorblockDistance)value).CompareTo(m_int[i]) == 0)
                        return m_str[i];
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (value is string && context != null)
            {
                for (int i = 0; i < 2; i++)
                {
                    // The first culture-sensitive match decides; unmatched input falls through to
                    // the base.
                    if (((string)value).CompareTo(m_str[i]) == 0)
                        return m_int[i];
                }
            }
            return base.ConvertFrom(context, culture, value);
        }

        #endregion  //   Converter

        #endregion  //   implementation of the abstract members

        #region Member Variables

        private string[] m_str;
        private NmFtWallAnchorblockDistance[] m_int;
        private TypeConverter.StandardValuesCollection svc;

        #endregion //  Member Variables
    }   //  class NmFtWallAnchorblockDistanceStr

    #endregion  //   NmFtWallAnchorblockDistanceStr Class


    #region NmFtWallAnchorTypeStr Class

    /// <summary>
    /// The same pattern for NmFtWallAnchorType, with three entries.
    /// </summary>
    public class NmFtWallAnchorTypeStr : System.ComponentModel.StringConverter
    {
        #region Constructor

        public NmFtWallAnchorTypeStr()
        {
            m_str = new string[3];
            m_int = new NmFtWallAnchorType[3];

            // Index 0 pairs the Undefined value with the IDS_KEINE text, so Undefined shows that
            // text and is the first standard value.
            m_str[0] = SteelProfileDlg.STR_TABLE.GetString("IDS_KEINE");

            m_str[1] = SteelProfileDlg.STR_TABLE.GetString("IDS_VERANKERS_TYP_BALKEN");
            m_str[2] = SteelProfileDlg.STR_TABLE.GetString("IDS_VERANKERS_TYP_BLOCKE");

            m_int[0] = NmFtWallAnchorType.NmFtWallAnchorType_Undefined;
            m_int[1] = NmFtWallAnchorType.NmFtWallAnchorType_Concretebar;
            m_int[2] = NmFtWallAnchorType.NmFtWallAnchorType_Concreteblock;

            // The standard values are built after both arrays are filled, in the order Undefined,
            // Concretebar, Concreteblock.
            svc = new System.ComponentModel.TypeConverter.StandardValuesCollection(m_int);
        }

        #endregion  //   Constructor

        #region implementation of the abstract members

        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return svc;
        }

        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            return true;
        }

        #region Converter

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            // The loop bound of 3 must track the array length set in the constructor.
            if (destinationType == typeof(string) && value is NmFtWallAnchorType && context != null)
            {
                for (int i = 0; i < 3; i++)
                    if (((NmFtWallAnchorType)value).CompareTo(m_int[i]) == 0)
                        return m_str[i];
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value)
        {
            if (value is string && context != null)
            {
                for (int i = 0; i < 3; i++)
                {
                    if (((string)value).CompareTo(m_str[i]) == 0)
                        return m_int[i];
                }
            }
            // A null context or unknown text returns the input string from the base, not an
            // NmFtWallAnchorType.
            return base.ConvertFrom(context, culture, value);
        }

        #endregion  //   Converter

        #endregion  //   implementation of the abstract members

        #region Member Variables

        private string[] m_str;
        private NmFtWallAnchorType[] m_int;
        private TypeConverter.StandardValuesCollection svc;

        #endregion //  Member Variables
    }   //  class NmFtWallAnchorTypeStr

    #endregion  //   NmFtWallAnchorTypeStr Class
}
