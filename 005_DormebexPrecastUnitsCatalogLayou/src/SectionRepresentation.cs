/*
 * Adds a label text and its text attributes to a located cell representation. Assigning a non-null
 * LabelAttributes rebinds the SVG commands to it. The hidden LabelAttr property stores the same
 * attributes as a string and parses back through the LabelAttributes setter.
 */
using System;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Attribut;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class SectionRepresentation : LocatedCellRepresentation
    {
        #region Private data members
        private String m_Label;
        private PosNrText m_LabelAttributes;
        #endregion Private data members

        #region Constructors
        public SectionRepresentation(ISvgCommand drawing)
            : base(drawing)
        {
            // Starts with a fresh PosNrText, so LabelAttr has an object to convert before anything
            // is assigned.
            m_LabelAttributes = new PosNrText();
        }
        #endregion Constructors


        #region Properties
        [PropertyOrder(1)]
        [GlobalizedProperty(
               CategoryId = "9700686",
               CategoryOrder = 3,
               DisplayNameId = "9700441_1",
               DescriptionId = "9700441_2"
             )]
        public String LabelText
        {
            get { return m_Label; }
            set { m_Label = value; }
        }

        [PropertyOrder(2)]
        [GlobalizedProperty(
                    CategoryId = "9700686",
                    CategoryOrder = 3,
                    DisplayNameId = "9701593",
                    DescriptionId = "0000000"
                    )]
        public PosNrText LabelAttributes
        {
            get { return m_LabelAttributes; }
            // A null value is stored as is and skips the SVG reset; a non-null one is handed to
            // resetSvgCommands by reference.
            set
            {
                m_LabelAttributes = value;
                if (m_LabelAttributes != null)
                    this.resetSvgCommands(ref m_LabelAttributes);
            }
        }

        /// <summary>
        /// Hidden from the grid; round-trips the label attributes through the PosNrText type
        /// converter and the Dormerio string form, and the setter goes through LabelAttributes so
        /// the SVG reset still runs.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public String LabelAttr
        {
            get { return Layout.Converter_Attribute.toDormerioString(System.ComponentModel.TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertToString(m_LabelAttributes)); }
            set
            {
                // If the converter yields null, the setter stores null and no SVG reset runs.
                LabelAttributes = (PosNrText)System.ComponentModel.TypeDescriptor.GetConverter(typeof(PosNrText)).ConvertFromString(Converter_Attribute.fromDormerioString(value));
            }
        }
        #endregion Properties

    }
}
