/*
 * Holds the drawing-symbol settings of a layout category and shows them in a property grid as
 * three groups: general symbol options, bar-overlap pattern and special-formwork pattern. The
 * constructor creates the nested objects, registers one property command per property and, when a
 * drawing command is given, adds it to SvgCommands and hands each nested object to
 * resetSvgCommands. The setters of the nested properties repeat that hand-off whenever a non-null
 * value arrives. OnChangeViewDirection later switches which registered commands are visible, and
 * the hidden string properties turn the pattern dimensions into text and back through the
 * converter registered for PatternDimensions.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing.Design;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class DrawingSymbol : LayoutCategory
    {
        private bool m_SmoothEdge;
        private bool m_BendingShape;
        private CenterGravityFlag m_CenterGravity;
        private DormerioSymbol m_FormworkSymbol;
        private bool m_bBarOverlapPattern;
        /// <summary>
        /// Backing store for both BarOverlapPatternNr and BarOverlapPatternNrDormerio, so a value
        /// set through either property is read back through the other.
        /// </summary>
        private UInt16 m_BarOverlapPatternNr;
        private PatternPosition m_BarOverlapPatternPosition;
        private PatternDimensions m_BarOverlapPatternAttributes;
        private bool m_bSpecialFormworkPattern;
        private UInt16 m_SpecialFormworkPatternNr;
        private PatternPosition m_SpecialFormworkPatternPosition;
        private PatternDimensions m_SpecialFormworkPatternAttributes;
        /// <summary>
        /// Field initializers run before the constructor body, so this flag is already set when the
        /// constructor builds the pattern-number commands from it. It is read once per instance,
        /// and OnChangeViewDirection reuses the same captured value.
        /// </summary>
        private bool m_bInDormerio = mallpl.IsDormerioStartDone();
        /// <summary>
        /// drawing may be null; the property commands are still registered, but nothing is added to
        /// SvgCommands and no nested object goes through resetSvgCommands.
        /// </summary>
        public DrawingSymbol(ISvgCommand drawing)
        {
            // These three objects must exist before the resetSvgCommands calls below and before
            // the grid reads them, so none of them starts out null.
            m_FormworkSymbol = new DormerioSymbol();
            m_BarOverlapPatternAttributes = new PatternDimensions();
            m_SpecialFormworkPatternAttributes = new PatternDimensions();
            // Every name registered here is looked up again by string in OnChangeViewDirection, so
            // renaming a property means changing both places.
            PropertyCommands.Add(new PropertyCommand("SmoothEdge", true, false));
            PropertyCommands.Add(new PropertyCommand("BendingShape", true, false));
            PropertyCommands.Add(new PropertyCommand("CenterGravity", true, false));
            PropertyCommands.Add(new PropertyCommand("FormworkSymbol", true, false));
            PropertyCommands.Add(new PropertyCommand("BarOverlapPattern", true, false));
            // Each pattern number has two entries that are keyed on m_bInDormerio with opposite
            // values. The UInt16 entry is used outside the host, and the int entry with the
            // pattern editor is used inside it.
            PropertyCommands.Add(new PropertyCommand("BarOverlapPatternNr", !m_bInDormerio, m_bInDormerio));
            PropertyCommands.Add(new PropertyCommand("BarOverlapPatternNrDormerio", m_bInDormerio, !m_bInDormerio));
            PropertyCommands.Add(new PropertyCommand("BarOverlapPatternPosition", true, false));
            PropertyCommands.Add(new PropertyCommand("BarOverlapPatternAttributes", true, false));
            PropertyCommands.Add(new PropertyCommand("SpecialFormworkPattern", true, false));
            PropertyCommands.Add(new PropertyCommand("SpecialFormworkPatternNr", !m_bInDormerio, m_bInDormerio));
            PropertyCommands.Add(new PropertyCommand("SpecialFormworkPatternNrDormerio", m_bInDormerio, !m_bInDormerio));
            PropertyCommands.Add(new PropertyCommand("SpecialFormworkPatternPosition", true, false));
            PropertyCommands.Add(new PropertyCommand("SpecialFormworkPatternAttributes", true, false));
            if (drawing != null)
            {
                // The drawing is added before the resets, and each nested field is passed by ref,
                // so resetSvgCommands can also replace the field itself.
                SvgCommands.Add(drawing);

                resetSvgCommands(ref m_FormworkSymbol);
                resetSvgCommands(ref m_BarOverlapPatternAttributes);
                resetSvgCommands(ref m_SpecialFormworkPatternAttributes);
            }
        }
        #region properties
        /// <summary>
        /// Properties are ordered within their CategoryId by PropertyOrder, and each of the three
        /// categories restarts at order 1.
        /// </summary>
        [PropertyOrder(1), TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)),
        GlobalizedProperty(CategoryId = "9700387", CategoryOrder = 1, DisplayNameId = "9700484_1", DescriptionId = "9700484_2")]
        public bool SmoothEdge { get { return m_SmoothEdge; } set { m_SmoothEdge = value; } }

        [PropertyOrder(2), TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)),
        GlobalizedProperty(CategoryId = "9700387", CategoryOrder = 1, DisplayNameId = "9700485_1", DescriptionId = "9700485_2")]
        public bool BendingShape { get { return m_BendingShape; } set { m_BendingShape = value; } }

        [PropertyOrder(3),
        GlobalizedProperty(CategoryId = "9700387", CategoryOrder = 1, DisplayNameId = "9701449", DescriptionId = "9700486")]
        public CenterGravityFlag CenterGravity { get { return m_CenterGravity; } set { m_CenterGravity = value; } }

        [PropertyOrder(4), TypeConverter(typeof(Converter_DormerioSymbol)),
        GlobalizedProperty(CategoryId = "9700387", CategoryOrder = 1, DisplayNameId = "9700332_1", DescriptionId = "9700332_2")]
        public DormerioSymbol FormworkSymbol
        {
            get { return m_FormworkSymbol; }
            // A null value is stored as given; only a non-null symbol is passed to
            // resetSvgCommands.
            set 
            { 
                m_FormworkSymbol = value;
                if (m_FormworkSymbol != null)
                {
                    resetSvgCommands(ref m_FormworkSymbol);
                }
            }
        }

        /// <summary>
        /// Shares its display and description ids with SpecialFormworkPattern; the grid tells them
        /// apart only by category.
        /// </summary>
        [PropertyOrder(1), TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)),
        GlobalizedProperty(CategoryId = "9700388", CategoryOrder = 2, DisplayNameId = "9700481_1", DescriptionId = "9700482")]
        public bool BarOverlapPattern { get { return m_bBarOverlapPattern; } set { m_bBarOverlapPattern = value; } }

        /// <summary>
        /// Both this property and BarOverlapPatternNrDormerio carry PropertyOrder 2, which works
        /// because at most one of the pair is visible at a time.
        /// </summary>
        [PropertyOrder(2), 
        GlobalizedProperty(CategoryId = "9700388", CategoryOrder = 2, DisplayNameId = "9700487_1", DescriptionId = "9700487_2")]
        public UInt16 BarOverlapPatternNr { get { return m_BarOverlapPatternNr; } set { m_BarOverlapPatternNr = value; } }

        /// <summary>
        /// Converts to and from the shared UInt16 field. In the default unchecked context, values
        /// outside 0 to 65535 wrap when set, so -1 is stored as 65535 and 65536 as 0.
        /// </summary>
        [PropertyOrder(2), TypeConverter(typeof(Converter_Pattern)),
        GlobalizedProperty(CategoryId = "9700388", CategoryOrder = 2, DisplayNameId = "9700487_1", DescriptionId = "9700487_2"),
        Editor(typeof(Editor_Pattern), typeof(System.Drawing.Design.UITypeEditor))]
        public int BarOverlapPatternNrDormerio { get { return (int)m_BarOverlapPatternNr; } set {m_BarOverlapPatternNr = (UInt16)value; } }

        [PropertyOrder(3), 
        GlobalizedProperty(CategoryId="9700388", CategoryOrder=2, DisplayNameId="9700488_1", DescriptionId="9700488_2")]
        public PatternPosition BarOverlapPatternPosition { get { return m_BarOverlapPatternPosition; } set { m_BarOverlapPatternPosition = value; } }

        [PropertyOrder(4), TypeConverter(typeof(Converter_PatternDimensions)),
        GlobalizedProperty(CategoryId = "9700388", CategoryOrder = 2, DisplayNameId = "9701598", DescriptionId = "0000000")]
        public PatternDimensions BarOverlapPatternAttributes { get { return m_BarOverlapPatternAttributes; } 
            // As with FormworkSymbol, a null value is kept and the resetSvgCommands call is
            // skipped.
            set
            { 
                m_BarOverlapPatternAttributes = value;
                if (m_BarOverlapPatternAttributes != null)
                {
                    resetSvgCommands(ref m_BarOverlapPatternAttributes);
                }
            }
        }

        [Browsable(false)]
        public string BarOverlapPatternDimensions
        {
            get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertToString(m_BarOverlapPatternAttributes)); }
            // Assigns through BarOverlapPatternAttributes rather than the field, so a non-null
            // parsed value also goes through resetSvgCommands.
            set {  BarOverlapPatternAttributes = (PatternDimensions)TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
        }

        [PropertyOrder(1), TypeConverter(typeof(Converter_CheckBox)),
        Editor(typeof(Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor)),
        GlobalizedProperty(CategoryId = "9700389", CategoryOrder = 3, DisplayNameId = "9700481_1", DescriptionId = "9700482")]
        public bool SpecialFormworkPattern { get { return m_bSpecialFormworkPattern; } set { m_bSpecialFormworkPattern = value; } }

        [PropertyOrder(2),
        GlobalizedProperty(CategoryId = "9700389", CategoryOrder = 3, DisplayNameId = "9700487_1", DescriptionId = "9700487_2")]
        public UInt16 SpecialFormworkPatternNr { get { return m_SpecialFormworkPatternNr; } set { m_SpecialFormworkPatternNr = value; } }

        /// <summary>
        /// Mirror of BarOverlapPatternNrDormerio for the special-formwork group, with the same
        /// int-to-UInt16 wrapping on set.
        /// </summary>
        [PropertyOrder(2), 
        GlobalizedProperty(CategoryId = "9700389", CategoryOrder = 3, DisplayNameId = "9700487_1", DescriptionId = "9700487_2"),
        TypeConverter(typeof(Converter_Pattern)),
        Editor(typeof(Editor_Pattern), typeof(System.Drawing.Design.UITypeEditor))]
        public int SpecialFormworkPatternNrDormerio { get { return (int)m_SpecialFormworkPatternNr; } set { m_SpecialFormworkPatternNr = (UInt16)value; } }

        [PropertyOrder(3),
        GlobalizedProperty(CategoryId = "9700389", CategoryOrder = 3, DisplayNameId = "9700488_1", DescriptionId = "9700488_2")]
        public PatternPosition SpecialFormworkPatternPosition { get { return m_SpecialFormworkPatternPosition; } set { m_SpecialFormworkPatternPosition = value; } }

        [PropertyOrder(4), TypeConverter(typeof(Converter_PatternDimensions)),
        GlobalizedProperty(CategoryId = "9700389", CategoryOrder = 3, DisplayNameId = "9701598", DescriptionId = "0000000")]
        public PatternDimensions SpecialFormworkPatternAttributes { get { return m_SpecialFormworkPatternAttributes; } set 
        {
            m_SpecialFormworkPatternAttributes = value;
            if (m_SpecialFormworkPatternAttributes != null)
            {
                resetSvgCommands(ref m_SpecialFormworkPatternAttributes);
            }
        }
        }

        [Browsable(false)]
        public string SpecialFormworkPatternDimensions
        {
            get { return Converter_Attribute.toDormerioString(TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertToString(m_SpecialFormworkPatternAttributes)); }
            // Goes through the SpecialFormworkPatternAttributes setter so the parsed object gets
            // the same non-null handling.
            set { SpecialFormworkPatternAttributes = (PatternDimensions)TypeDescriptor.GetConverter(typeof(PatternDimensions)).ConvertFromString(Converter_Attribute.fromDormerioString(value)); }
        }
        #endregion
        /// <summary>
        /// The main direction shows every setting except FormworkSymbol, and any other direction
        /// shows only FormworkSymbol. Each pattern-number pair also depends on m_bInDormerio, so at
        /// most one of the two is visible. For example, with the main direction selected and the
        /// host running, BarOverlapPatternNrDormerio is shown and BarOverlapPatternNr is hidden.
        /// </summary>
        internal void OnChangeViewDirection(bool bMainDirectionSelected)
        {
            // All fourteen commands registered in the constructor are set here, so no command
            // keeps a visibility from an earlier call.
            PropertyCommands["SmoothEdge"].Visible = bMainDirectionSelected;
            PropertyCommands["BendingShape"].Visible = bMainDirectionSelected;
            PropertyCommands["CenterGravity"].Visible = bMainDirectionSelected;
            PropertyCommands["FormworkSymbol"].Visible = !bMainDirectionSelected;

            PropertyCommands["BarOverlapPattern"].Visible = bMainDirectionSelected;
            // A pattern number is shown only when both conditions hold. With the main direction
            // selected and the flag false, this one is visible and its Dormerio twin is hidden; in
            // any other direction both are hidden.
            PropertyCommands["BarOverlapPatternNr"].Visible = bMainDirectionSelected && !m_bInDormerio;
            PropertyCommands["BarOverlapPatternNrDormerio"].Visible = bMainDirectionSelected && m_bInDormerio;
            PropertyCommands["BarOverlapPatternPosition"].Visible = bMainDirectionSelected;
            PropertyCommands["BarOverlapPatternAttributes"].Visible = bMainDirectionSelected;

            PropertyCommands["SpecialFormworkPattern"].Visible = bMainDirectionSelected;
            PropertyCommands["SpecialFormworkPatternNr"].Visible = bMainDirectionSelected && !m_bInDormerio;
            PropertyCommands["SpecialFormworkPatternNrDormerio"].Visible = bMainDirectionSelected && m_bInDormerio;
            PropertyCommands["SpecialFormworkPatternPosition"].Visible = bMainDirectionSelected;
            PropertyCommands["SpecialFormworkPatternAttributes"].Visible = bMainDirectionSelected;
        }

    #region converter
        /// <summary>
        /// The stored numbers 0, 1 and 2 are the values that CenterGravity holds. The attached
        /// converter decides what the grid displays for them.
        /// </summary>
        [TypeConverter(typeof(Converter_CenterGravity))]
        public enum CenterGravityFlag
        {
            no = 0,
            yes = 1,
            as_construction_line = 2
        };
        /// <summary>
        /// Bound to the enum through its TypeConverter attribute, so the grid shows a catalog
        /// string for each member instead of the member name.
        /// </summary>
        private class Converter_CenterGravity : Converter_EnumString
        {
            public Converter_CenterGravity()
                : base(typeof(CenterGravityFlag))
            {
                // Every member is paired with a string fetched from Resources under this single
                // catalog number, using indices 1, 2 and 3 in member order.
                int CatalogNumber = 9701452;
                addPair(CenterGravityFlag.no, Resources.getStringCatalog(CatalogNumber, "nein", 1));
                addPair(CenterGravityFlag.yes, Resources.getStringCatalog(CatalogNumber, "ja", 2));
                addPair(CenterGravityFlag.as_construction_line, Resources.getStringCatalog(CatalogNumber, "ja in Hilfskonstr", 3));
            }
        }
        /// <summary>
        /// Used by both pattern groups, so a change here affects the bar-overlap and
        /// special-formwork positions alike.
        /// </summary>
        [TypeConverter(typeof(Converter_PatternPosition))]
        public enum PatternPosition
        {
            inside = 0,
            center = 1,
            outside = 2
        };
        private class Converter_PatternPosition : Converter_EnumString
        {
            public Converter_PatternPosition()
                : base(typeof(PatternPosition))
            {
                // Same scheme as the center-gravity converter: one catalog number, with indices 1
                // to 3 following the order of inside, center and outside.
                int CatalogNumber = 9700092;
                addPair(PatternPosition.inside, Resources.getStringCatalog(CatalogNumber, "innen", 1));
                addPair(PatternPosition.center, Resources.getStringCatalog(CatalogNumber, "mittig", 2));
                addPair(PatternPosition.outside, Resources.getStringCatalog(CatalogNumber, "außen", 3));
            }
        }
        #endregion
    }
}
