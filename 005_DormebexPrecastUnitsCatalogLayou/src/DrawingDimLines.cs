/*
 * Holds the dimension-line settings of a layout category and exposes them to a property grid. Each
 * property carries a category id, an order and display/description ids, and each enum carries a
 * private converter that supplies catalog texts for its members. The constructor registers two
 * named property commands, which the HorizontalDimensioning and VerticalDimensioning setters later
 * look up to show or hide the matching mode property. When a drawing command is passed in, it is
 * added to the base SvgCommands, and the three attribute objects go through resetSvgCommands. The
 * attribute setters repeat that step for every non-null replacement, and the hidden string
 * properties turn those objects into single strings and back.
 */
using System.Xml.Serialization;
using System.Windows.Forms;
using System.ComponentModel;
using Dormebex.BeltaNo;
using Dormebex.BeltaNo.KonverterBase;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.DordaVik;
using Dormebex.ColorMatrixControl;
using Dormebex.Utilities;
using Dormebex.AktiveGrafik.SVG.Elements;
using CategoryAttribute =Dormebex.PropertyGrid.Attribut.GlobalizedCategoryAttribute;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class DrawingDimLines:LayoutCategory
    {
        /// <summary>
        /// Members carry explicit values 0 to 9. The numbers, not the names, decide what an integer
        /// cast to this type means, so renumbering changes the meaning of existing integers.
        /// </summary>
        [TypeConverter(typeof(Converter_ArrowheadRelativeFlag))]
        public enum ArrowheadRelativeFlag {
            Line = 0,
            Arrow = 1 ,
            Circle = 2 ,
            Cross = 3,
            Triangle_empty_at_top =4,
            Triangle_empty_at_bottom =5,
            Triangle_filled_at_top =6,
            Triangle_filled_at_bottom =7,
            Triangle_half_filled_at_top =8,
            Triangle_half_filled_at_bottom =9,
        };
        /// <summary>
        /// Pairs each member with a text from catalog id 9701316 and a running index from 1 to 10,
        /// in member order. These pairs have to be kept in step with the enum when members are
        /// added or reordered.
        /// </summary>
        private class Converter_ArrowheadRelativeFlag : Converter_EnumString {
            public Converter_ArrowheadRelativeFlag()
                : base (typeof(ArrowheadRelativeFlag))
            {
                const int catalogId = 9701316;
                addPair(ArrowheadRelativeFlag.Line, Resources.getStringCatalog(catalogId, "Strich", 1));
                addPair(ArrowheadRelativeFlag.Arrow, Resources.getStringCatalog(catalogId, "Pfeil", 2));
                addPair(ArrowheadRelativeFlag.Circle, Resources.getStringCatalog(catalogId, "Kreis", 3));
                addPair(ArrowheadRelativeFlag.Cross, Resources.getStringCatalog(catalogId, "Kreuz", 4));
                addPair(ArrowheadRelativeFlag.Triangle_empty_at_top, Resources.getStringCatalog(catalogId, "Eck oben leer", 5));
                addPair(ArrowheadRelativeFlag.Triangle_empty_at_bottom, Resources.getStringCatalog(catalogId, "Eck unten leer", 6));
                addPair(ArrowheadRelativeFlag.Triangle_filled_at_top, Resources.getStringCatalog(catalogId, "Eck oben voll", 7));
                addPair(ArrowheadRelativeFlag.Triangle_filled_at_bottom, Resources.getStringCatalog(catalogId, "Eck unten voll", 8));
                addPair(ArrowheadRelativeFlag.Triangle_half_filled_at_top, Resources.getStringCatalog(catalogId, "Eck oben halb", 9));
                addPair(ArrowheadRelativeFlag.Triangle_half_filled_at_bottom, Resources.getStringCatalog(catalogId, "Eck unten halb", 10));
            }
        }

        /// <summary>
        /// This type serves both ArrowheadAbsolute and ElevationMark, so a change here affects both
        /// properties.
        /// </summary>
        [TypeConverter(typeof(Converter_ArrowheadAbsoluteFlag))]
        public enum ArrowheadAbsoluteFlag {
            Unfinished_dim = 0,
            Finished_dim = 1,
            Unfinished_eq_finished_dim = 2,
            Flat = 3,
            Filled = 4,
            Half_filled_right = 5,
            Half_filled_left = 6,
        };
        /// <summary>
        /// Follows the same scheme as the relative converter, with its own catalog id and indices 1
        /// to 7.
        /// </summary>
        private class Converter_ArrowheadAbsoluteFlag : Converter_EnumString {
            public Converter_ArrowheadAbsoluteFlag()
                : base (typeof(ArrowheadAbsoluteFlag))
            {
                const int catalogId = 9700217;
                addPair(ArrowheadAbsoluteFlag.Unfinished_dim, Resources.getStringCatalog(catalogId, "Rohkote", 1));
                addPair(ArrowheadAbsoluteFlag.Finished_dim, Resources.getStringCatalog(catalogId, "Fertigkote", 2));
                addPair(ArrowheadAbsoluteFlag.Unfinished_eq_finished_dim, Resources.getStringCatalog(catalogId, "Roh=Fertigkote", 3));
                addPair(ArrowheadAbsoluteFlag.Flat, Resources.getStringCatalog(catalogId, "flach", 4));
                addPair(ArrowheadAbsoluteFlag.Filled, Resources.getStringCatalog(catalogId, "flach gefüllt", 5));
                addPair(ArrowheadAbsoluteFlag.Half_filled_right, Resources.getStringCatalog(catalogId, "flach halbgefüllt recht", 6));
                addPair(ArrowheadAbsoluteFlag.Half_filled_left, Resources.getStringCatalog(catalogId, "flach halbgefüllt links", 7));
            }
        }

        /// <summary>
        /// The nine positions form a 3x3 grid in row-major order, value = row * 3 + column. For
        /// example, Bottom_centered = 2 * 3 + 1 = 7.
        /// </summary>
        [TypeConverter(typeof(Converter_TextLocation))]
        public enum TextLocationFlag {
            Top_left = 0,
            Top_centered = 1,
            Top_right = 2,
            Centered_left = 3,
            Centered_center = 4,
            Centered_right = 5,
            Bottom_left = 6,
            Bottom_centered = 7,
            Bottom_right = 8,
        };
        /// <summary>
        /// Indices 1 to 9 follow the same row-major order as the enum values, each shifted by one.
        /// </summary>
        private class Converter_TextLocation : Converter_EnumString
        {
            public Converter_TextLocation()
                : base (typeof(TextLocationFlag))
            {
                const int catalogId = 9701326;
                addPair(TextLocationFlag.Top_left, Resources.getStringCatalog(catalogId, "Oben Links", 1));
                addPair(TextLocationFlag.Top_centered, Resources.getStringCatalog(catalogId, "Oben Mitte", 2));
                addPair(TextLocationFlag.Top_right, Resources.getStringCatalog(catalogId, "Oben Rechts", 3));
                addPair(TextLocationFlag.Centered_left, Resources.getStringCatalog(catalogId, "Mittig Links", 4));
                addPair(TextLocationFlag.Centered_center, Resources.getStringCatalog(catalogId, "Mittig Mitte", 5));
                addPair(TextLocationFlag.Centered_right, Resources.getStringCatalog(catalogId, "Mittig Rechts", 6));
                addPair(TextLocationFlag.Bottom_left, Resources.getStringCatalog(catalogId, "Unten Links", 7));
                addPair(TextLocationFlag.Bottom_centered, Resources.getStringCatalog(catalogId, "Unten Mitte", 8));
                addPair(TextLocationFlag.Bottom_right, Resources.getStringCatalog(catalogId, "Unten Rechts ", 9));
            }
        }

        /// <summary>
        /// Choosing absolutely is what makes the matching mode property visible; see the two
        /// Dimensioning setters.
        /// </summary>
        [TypeConverter(typeof(Converter_Dimensioning))]
        public enum Dimensioning
        {
            relatively = 0,
            absolutely = 1,
        };
        private class Converter_Dimensioning : Converter_EnumString
        {
            public Converter_Dimensioning()
                : base(typeof(Dimensioning))
            {
                const int catalogId = 9700274;
                addPair(Dimensioning.relatively, Resources.getStringCatalog(catalogId, "relativ", 1));
                addPair(Dimensioning.absolutely, Resources.getStringCatalog(catalogId, "absolut", 2));
            }
        }

        /// <summary>
        /// on_both_sides has the value 2 here and in the vertical enum, but the two enums are
        /// separate types and are not interchangeable without a cast.
        /// </summary>
        [TypeConverter(typeof(Converter_DimensioningModeHorizontal))]
        public enum DimensioningModeHorizontal
        {
            from_left_to_right = 0,
            from_right_to_left = 1,
            on_both_sides = 2,
        };
        private class Converter_DimensioningModeHorizontal : Converter_EnumString
        {
            public Converter_DimensioningModeHorizontal()
                : base(typeof(DimensioningModeHorizontal))
            {
                const int catalogId = 9700275;
                addPair(DimensioningModeHorizontal.from_left_to_right, Resources.getStringCatalog(catalogId, "von links nach rechts", 1));
                addPair(DimensioningModeHorizontal.from_right_to_left, Resources.getStringCatalog(catalogId, "von rechts nach links", 2));
                addPair(DimensioningModeHorizontal.on_both_sides, Resources.getStringCatalog(catalogId, "beidseitig", 3));
            }
        }
        [TypeConverter(typeof(Converter_DimensioningModeVertical))]
        public enum DimensioningModeVertical
        {
            from_bottom_to_top = 0,
            from_top_to_bottom = 1,
            on_both_sides = 2,
        };
        private class Converter_DimensioningModeVertical : Converter_EnumString
        {
            public Converter_DimensioningModeVertical()
                : base(typeof(DimensioningModeVertical))
            {
                const int catalogId = 9700277;
                addPair(DimensioningModeVertical.from_bottom_to_top, Resources.getStringCatalog(catalogId, "von unten nach oben", 1));
                addPair(DimensioningModeVertical.from_top_to_bottom, Resources.getStringCatalog(catalogId, "von oben nach unten", 2));
                addPair(DimensioningModeVertical.on_both_sides, Resources.getStringCatalog(catalogId, "beidseitig", 3));
            }
        }


        /// <summary>
        /// Enum fields without an initializer start at their 0 member: relatively,
        /// from_left_to_right, from_bottom_to_top, Line, Unfinished_dim and Top_left.
        /// </summary>
        Dimensioning m_HorizontalDimensioning;
        DimensioningModeHorizontal m_HorizontalDimensioningMode;
        Dimensioning m_VerticalDimensioning;
        DimensioningModeVertical m_VerticalDimensioningMode;

        /// <summary>
        /// The three attribute objects are created in the constructor. They can later be replaced,
        /// or set to null, through their property setters, and the string properties read them
        /// through type converters.
        /// </summary>
        DormerioLine m_DimLineAttribute;
        GeneralText m_DimTextAttribute = null;
        bool m_bGroupAddText = false;
        GeneralText m_GroupTextAttribute = null;
        double m_fArrowheadSize = 0.0;
        ArrowheadRelativeFlag m_ArrowheadRelative;
        ArrowheadAbsoluteFlag m_ArrowheadAbsolute;
        /// <summary>
        /// ElevationMarkSize starts at 4.0 and ElevationMark at Unfinished_eq_finished_dim, while
        /// ArrowheadSize, Rounding and Distance start at 0.
        /// </summary>
        double m_ElevationMarkSize = 4.0;
        ArrowheadAbsoluteFlag m_ElevationMark = ArrowheadAbsoluteFlag.Unfinished_eq_finished_dim;
        bool m_bDisplay = false;
        UnitsLong m_TextUnit;
        double m_fRounding = 0.0;
        ushort m_nDecimalPlaces = 0;
        ushort m_nTrailingZeroes = 0;
        TextLocationFlag m_TextLocation;
        double m_fDistance;

        bool m_bExpStyle = false;


        /// <summary>
        /// drawing may be null. In that case no SVG command is added, and resetSvgCommands is not
        /// called for the initial attribute objects.
        /// </summary>
        public DrawingDimLines( Dormebex.PropertyGrid.Commands.ISvgCommand drawing ){

            m_DimLineAttribute = new DormerioLine();
            m_DimTextAttribute = new GeneralText();
            m_GroupTextAttribute = new GeneralText();

            // The names registered here must match the strings that the two Dimensioning setters
            // use as indexer keys. Those setters look these entries up by name on every set, so
            // the entries have to exist first.
            base.PropertyCommands.Add( new Dormebex.PropertyGrid.Commands.PropertyCommand("HorizontalDimensioningMode", true, false) );
            base.PropertyCommands.Add( new Dormebex.PropertyGrid.Commands.PropertyCommand("VerticalDimensioningMode"  , true, false) );
            if (drawing != null)
            {
                base.SvgCommands.Add(drawing);
                // Each field is passed by ref, so resetSvgCommands may replace the field itself,
                // not only change the object it points to.
                resetSvgCommands(ref m_DimLineAttribute);
                resetSvgCommands(ref m_DimTextAttribute);
                resetSvgCommands(ref m_GroupTextAttribute);
            }
        }

        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9700219", CategoryOrder = 1, DisplayNameId = "9700324_1", DescriptionId = "9700324_2")]
        public Dimensioning HorizontalDimensioning {
            get { return m_HorizontalDimensioning; }
            set
            {
                m_HorizontalDimensioning = value;
                // Visible follows the choice: relatively hides the mode property and absolutely
                // shows it. Only this setter updates it, so until the property is first set,
                // visibility stays as the command was created.
                base.PropertyCommands["HorizontalDimensioningMode"].Visible = m_HorizontalDimensioning == Dimensioning.absolutely;
            }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700219", CategoryOrder = 1, DisplayNameId = "9700333_1", DescriptionId = "9700333_2")]
        public DimensioningModeHorizontal HorizontalDimensioningMode {
            get { return m_HorizontalDimensioningMode; }
            set { m_HorizontalDimensioningMode = value; }
        }

        /// <summary>
        /// Shares its display and description ids with HorizontalDimensioning; only the category id
        /// and category order tell the two apart in the grid.
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9700269", CategoryOrder = 2, DisplayNameId = "9700324_1", DescriptionId = "9700324_2")]
        public Dimensioning VerticalDimensioning {
            get { return m_VerticalDimensioning; }
            set
            {
                m_VerticalDimensioning = value;
                // Same rule as the horizontal setter: the vertical mode property is visible only
                // while absolutely is chosen.
                base.PropertyCommands["VerticalDimensioningMode"].Visible = m_VerticalDimensioning == Dimensioning.absolutely;
            }
        }
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9700269", CategoryOrder = 2, DisplayNameId = "9700333_1", DescriptionId = "9700333_2")]
        public DimensioningModeVertical VerticalDimensioningMode
        {
            get { return m_VerticalDimensioningMode; }
            set { m_VerticalDimensioningMode = value; }
        }

        /// <summary>
        /// Category 9700218 groups the line, text and group-text settings, ordered 1, 3, 4 and 5 by
        /// PropertyOrder.
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId="9700218", CategoryOrder=3, DisplayNameId="9700270", DescriptionId="0000000")]
        public DormerioLine DimLineAttribute {
            get { return m_DimLineAttribute; }
            set {
                m_DimLineAttribute = value;
                // A null value is stored as is; the reset step only runs for a real object.
                if( m_DimLineAttribute != null )
                {
                    resetSvgCommands(ref m_DimLineAttribute);
                }
            }
        }

        [Browsable(false)]
        public string LineAttr {
            // The DormerioLine converter's text is passed through
            // Converter_Attribute.toDormerioString. The setter reverses this with fromDormerioString
            // before parsing, so both directions must change together.
            get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(m_DimLineAttribute)); }
            // The result is assigned through DimLineAttribute rather than the field, so a parsed
            // value also goes through resetSvgCommands.
            set { this.DimLineAttribute = (DormerioLine)TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
        }
        

        /// <summary>
        /// Handles null the same way as DimLineAttribute: it is stored, and the reset is skipped.
        /// </summary>
        [GlobalizedProperty(CategoryId = "9700218", CategoryOrder = 3, DisplayNameId = "9700271", DescriptionId = "0000000")]
        [PropertyOrder(3)]
        public GeneralText DimTextAttribute
        {
            get { return m_DimTextAttribute; }
            set 
            {
                m_DimTextAttribute = value;
                if (m_DimTextAttribute != null)
                {
                    resetSvgCommands(ref m_DimTextAttribute);
                }
            }
        }

        /// <summary>
        /// Hidden from the grid. It uses the same escaping round trip as LineAttr, but with the
        /// GeneralText converter and the DimTextAttribute setter.
        /// </summary>
        [Browsable(false)]
        public string TextAttr
        {
            get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_DimTextAttribute)); }
            set { DimTextAttribute = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
        }

        /// <summary>
        /// Converter_CheckBox and Editor_CheckBox make this bool appear as a check box; the same
        /// pair is used on Display and ExpStyle.
        /// </summary>
        [PropertyOrder(4)]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [GlobalizedProperty(CategoryId = "9700218", CategoryOrder = 3, DisplayNameId = "9700451_1", DescriptionId = "9700451_2")]
        public bool GroupAddText
        {
            get { return m_bGroupAddText; }
            set 
            { 
                m_bGroupAddText = value;
            }
        }

        /// <summary>
        /// The group text has its own GeneralText object from the constructor, separate from
        /// DimTextAttribute, so editing one does not change the other.
        /// </summary>
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "9700218", CategoryOrder = 3, DisplayNameId = "9700273", DescriptionId = "0000000")]
        public GeneralText GroupTextAttribute
        {
            get { return m_GroupTextAttribute; }
            set 
            {
                m_GroupTextAttribute = value;
                if (m_GroupTextAttribute != null)
                {
                    resetSvgCommands(ref m_GroupTextAttribute);
                }
            }
        }

        /// <summary>
        /// Mirrors TextAttr, but routes through GroupTextAttribute, so the parsed object gets the
        /// same reset step.
        /// </summary>
        [Browsable(false)]
        public string GroupTextAttr
        {
            get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertToString(m_GroupTextAttribute)); }
            set { GroupTextAttribute = (GeneralText)TypeDescriptor.GetConverter(typeof(GeneralText)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
        }

        /// <summary>
        /// The Fdouble converter is attached to every double property of this class. No setter
        /// checks the range, so zero or negative sizes are stored unchanged.
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9701317", CategoryOrder = 4, DisplayNameId = "9700461_1", DescriptionId = "9700461_2")]
        [TypeConverter(typeof(Fdouble))]
        public double ArrowheadSize
        {
            get { return m_fArrowheadSize; }
            set { m_fArrowheadSize = value; }
        }

        /// <summary>
        /// ArrowheadRelative and ArrowheadAbsolute share description id 9700462 and sit next to
        /// each other in category 9701317.
        /// </summary>
        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9701317", CategoryOrder = 4, DisplayNameId = "9701312", DescriptionId = "9700462")]
        public ArrowheadRelativeFlag ArrowheadRelative
        {
            get { return m_ArrowheadRelative; }
            set { m_ArrowheadRelative  = value; }
        }

        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "9701317", CategoryOrder = 4, DisplayNameId = "9700216", DescriptionId = "9700462")]
        public ArrowheadAbsoluteFlag ArrowheadAbsolute
        {
            get { return m_ArrowheadAbsolute; }
            set { m_ArrowheadAbsolute = value; }
        }

        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "9701317", CategoryOrder = 4, DisplayNameId = "9700561_1", DescriptionId = "9700561_2")]
        [TypeConverter(typeof(Fdouble))]
        public double ElevationMarkSize
        {
            get { return m_ElevationMarkSize; }
            set { m_ElevationMarkSize = value; }
        }

        /// <summary>
        /// Reuses the ArrowheadAbsoluteFlag type and its converter, so its choices and texts are
        /// the same as for ArrowheadAbsolute.
        /// </summary>
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "9701317", CategoryOrder = 4, DisplayNameId = "9700562_1", DescriptionId = "9700562_2")]
        public ArrowheadAbsoluteFlag ElevationMark
        {
            get { return m_ElevationMark; }
            set { m_ElevationMark = value; }
        }

        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9701318", CategoryOrder = 5, DisplayNameId = "9700463_1", DescriptionId = "9700463_2")]
        [TypeConverter(typeof(Converter_CheckBox))]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool Display
        {
            get { return m_bDisplay; }
            set { m_bDisplay = value; }
        }

        /// <summary>
        /// Category 9701313 holds the text formatting settings, ordered 1 to 7 from TextUnit down
        /// to ExpStyle.
        /// </summary>
        [PropertyOrder(1)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700464_1", DescriptionId = "9700464_2")]
        public UnitsLong TextUnit
        {
            get { return m_TextUnit; }
            set { m_TextUnit = value; }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700465_1", DescriptionId = "9700465_2")]
        [TypeConverter(typeof(Fdouble))]
        public double Rounding
        {
            get { return m_fRounding; }
            set { m_fRounding = value; }
        }

        /// <summary>
        /// As a ushort, DecimalPlaces ranges from 0 to 65535 and cannot be negative; no upper limit
        /// is checked.
        /// </summary>
        [PropertyOrder(3)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700466_1", DescriptionId = "9700466_2")]
        public ushort DecimalPlaces
        {
            get { return m_nDecimalPlaces; }
            set { m_nDecimalPlaces = value; }
        }

        /// <summary>
        /// Also a ushort with no range check, so any value from 0 to 65535 is stored as given.
        /// </summary>
        [PropertyOrder(4)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700467_1", DescriptionId = "9700467_2")]
        public ushort TrailingZeroes
        {
            get { return m_nTrailingZeroes; }
            set { m_nTrailingZeroes = value; }
        }

        /// <summary>
        /// Its text in the grid comes from Converter_TextLocation, attached to the enum type rather
        /// than to this property.
        /// </summary>
        [PropertyOrder(5)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700468_1", DescriptionId = "9700468_2")]
        public TextLocationFlag TextLocation
        {
            get { return m_TextLocation; }
            set { m_TextLocation = value; }
        }

        [PropertyOrder(6)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700469_1", DescriptionId = "9700469_2")]
        [TypeConverter(typeof(Fdouble))]
        public double Distance
        {
            get { return m_fDistance; }
            set { m_fDistance = value; }
        }

        /// <summary>
        /// Another check-box bool in the text formatting category; it starts false like
        /// GroupAddText and Display.
        /// </summary>
        [PropertyOrder(7)]
        [GlobalizedProperty(CategoryId = "9701313", CategoryOrder = 6, DisplayNameId = "9700480_1", DescriptionId = "9700480_2")]
        [Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        [TypeConverter(typeof(Converter_CheckBox))]
        public bool ExpStyle
        {
            get { return m_bExpStyle; }
            set { m_bExpStyle = value; }
        }
    }
}
