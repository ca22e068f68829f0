/*
 * Adds an outer boundary line and a thick border to a located cell shell, each with a show flag
 * and line attributes, plus an overlap value for the boundary line. The constructor registers one
 * property command per property name. onRepresentation uses these commands to show the rows only
 * while Display is hidden, and the dependent rows also need their show flag. The show setters call
 * onRepresentation so the grid updates at once, and the attribute setters rebind SVG commands. The
 * *Attr strings serialize the line attributes and parse back through those setters.
 */
using System;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class SectionShell : LocatedCellShell
    {
        #region Private data members
        //outer boundary line
        private bool m_BoundaryLineShow;
        /// <summary>
        /// Plain value with no side effect on assignment.
        /// </summary>
        private Double m_BoundaryLineOverlap;
        private DormerioLine m_BoundaryLineAttributes;

        //thick border
        private bool m_ThickBorderShow;
        private DormerioLine m_ThickBorderAttributes;
        #endregion Private data members

        #region Constructors
        public SectionShell(ISvgCommand drawing)
            : base(drawing)
        {
            m_BoundaryLineAttributes = new DormerioLine();
            m_ThickBorderAttributes = new DormerioLine();

            #region attributes initialization
            // The command names must match the property names, because onRepresentation looks the
            // commands up by these strings.
            PropertyCommands.Add(new PropertyCommand("ShowBoundaryLine", true, false));
            PropertyCommands.Add(new PropertyCommand("OverlapBoundaryLine", true, false));
            PropertyCommands.Add(new PropertyCommand("AttributesBoundaryLine", true, false));
            PropertyCommands.Add(new PropertyCommand("ShowThickBorder", true, false));
            PropertyCommands.Add(new PropertyCommand("AttributesThickBorder", true, false));
            #endregion attributes initialization

            //SVG command
            this.resetSvgCommands(ref m_BoundaryLineAttributes);
            // Both line attribute objects are bound to SVG commands when the shell is created,
            // just as later assignments bind them.
            this.resetSvgCommands(ref m_ThickBorderAttributes);
        }
        #endregion Constructors

        #region Properties
        [PropertyOrder(1)]
        [GlobalizedProperty(
               CategoryId = "9700669",
               CategoryOrder = 4,
               DisplayNameId = "9700668",
               DescriptionId = "9700482"
             )]
        [System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        [System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ShowBoundaryLine
        {
            // Refreshes row visibility right away, because the overlap and attribute rows depend
            // on this flag.
            set
            {
                m_BoundaryLineShow = value;
                onRepresentation();
            }
            get { return m_BoundaryLineShow; }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(
              CategoryId = "9700669",
              CategoryOrder = 4,
              DisplayNameId = "9700684_1",
              DescriptionId = "9700684_2"
            )]
        [System.ComponentModel.TypeConverter(typeof(Dormebex.BeltaNo.KonverterBase.Fdouble))]
        public Double OverlapBoundaryLine
        {
            // No refresh is needed here, since no visibility depends on the overlap.
            set { m_BoundaryLineOverlap = value; }
            get { return m_BoundaryLineOverlap; }
        }

        [PropertyOrder(3)]
        [GlobalizedProperty(
                    CategoryId = "9700669",
                    CategoryOrder = 4,
                    DisplayNameId = "9701598",
                    DescriptionId = "0000000"
                    )]
        public DormerioLine AttributesBoundaryLine
        {
            // A null value is stored and skips the SVG reset.
            set
            {
                m_BoundaryLineAttributes = value;
                if (m_BoundaryLineAttributes != null)
                    this.resetSvgCommands(ref m_BoundaryLineAttributes);
            }
            get { return m_BoundaryLineAttributes; }
        }

        [System.ComponentModel.Browsable(false)]
        public String BoundaryLineAttr
        {
            get { return Layout.Converter_Attribute.toDormerioString(System.ComponentModel.TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(m_BoundaryLineAttributes)); }
            set
            {
                AttributesBoundaryLine = (DormerioLine)System.ComponentModel.TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertFromString(Converter_Attribute.fromDormerioString(value));
            }
        }

        [PropertyOrder(1)]
        [GlobalizedProperty(
              CategoryId = "9700685",
              CategoryOrder = 5,
              DisplayNameId = "9700668",
              DescriptionId = "9700482"
            )]
        [System.ComponentModel.TypeConverter(typeof(Dormebex.TypeConverters.Converter_CheckBox))]
        [System.ComponentModel.Editor(typeof(Dormebex.UITypeEditors.Editor_CheckBox), typeof(System.Drawing.Design.UITypeEditor))]
        public bool ShowThickBorder
        {
            // Refreshes visibility of AttributesThickBorder, which depends on this flag.
            set
            {
                m_ThickBorderShow = value;
                onRepresentation();
            }
            get { return m_ThickBorderShow; }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(
              CategoryId = "9700685",
              CategoryOrder = 5,
              DisplayNameId = "9701598",
              DescriptionId = "0000000"
            )]
        public DormerioLine AttributesThickBorder
        {
            set
            {
                m_ThickBorderAttributes = value;
                if (m_ThickBorderAttributes != null)
                    this.resetSvgCommands(ref m_ThickBorderAttributes);
            }
            get { return m_ThickBorderAttributes; }
        }

        [System.ComponentModel.Browsable(false)]
        public String ThickBorderAttr
        {
            get { return Layout.Converter_Attribute.toDormerioString(System.ComponentModel.TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertToString(m_ThickBorderAttributes)); }
            set
            {
                // Goes through AttributesThickBorder, so the SVG reset runs for the parsed value.
                AttributesThickBorder = (DormerioLine)System.ComponentModel.TypeDescriptor.GetConverter(typeof(DormerioLine)).ConvertFromString(Converter_Attribute.fromDormerioString(value));
            }
        }
        #endregion Properties

        #region Overrides
        /// <summary>
        /// The base update runs first, and these five rows are then set on top of it.
        /// </summary>
        internal override void onRepresentation()
        {
            base.onRepresentation();
            // Example: with Display hidden and ShowBoundaryLine false, only the ShowBoundaryLine
            // row shows. Ticking it makes the setter rerun this method, and the overlap and
            // attribute rows appear. With any other Display, all five rows are hidden.
            PropertyCommands["ShowBoundaryLine"].Visible = (Display == LocatedCell.Representation.hidden);
            PropertyCommands["OverlapBoundaryLine"].Visible = (Display == LocatedCell.Representation.hidden) &&
                                                              (ShowBoundaryLine);
            PropertyCommands["AttributesBoundaryLine"].Visible = (Display == LocatedCell.Representation.hidden) &&
                                                                 (ShowBoundaryLine);
            PropertyCommands["ShowThickBorder"].Visible = (Display == LocatedCell.Representation.hidden);
            PropertyCommands["AttributesThickBorder"].Visible = (Display == LocatedCell.Representation.hidden) &&
                                                                (ShowThickBorder);
        }
        #endregion Overrides
    }
}
