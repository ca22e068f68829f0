/*
 * Holds the property-grid tab contents for one bending-form record as two parallel arrays: the
 * Position entries and their PositionExtended companions, both sized and filled by
 * Realloc_PG_Data. The form string passed in decides the concrete Position element type, and the
 * serialized flag picks which constructor fills each slot. SetAttributes points both array
 * properties at one SVG file. SendAllValuesToDormerio forwards to the first Position entry only.
 */
namespace Dormebex.NP_FFBew2000
{
    using Dormebex.DordaVik;
    using Dormebex.DordaVik.PG_Data;
    using Dormebex.PropertyGrid;
    using Dormebex.PropertyGrid.Attribut;
    using System.ComponentModel;

    [GlobalizedType(BaseName="NP_FFBew2000StringTable")]
    public class PG_FFBew2000Tabs : PropertyTabPagesBaseClass
    {
        /// <summary>
        /// Declared as the base type but holding an array of PG_BewExpForm_Data or
        /// PG_BewFreieForm_Data. Arrays are covariant, so storing an element of the other derived
        /// type throws ArrayTypeMismatchException.
        /// </summary>
        private PG_BewBaseForm_Data[] m_Position;
        /// <summary>
        /// Kept at the same length as m_Position, one entry per position, each made with the
        /// parameterless constructor.
        /// </summary>
        private PG_BewPosExtend_Data[] m_PosExtended;

        /// <summary>
        /// Builds one slot in serialized mode with an empty form string. That string is not "Frei",
        /// so the slot becomes a PG_BewExpForm_Data from its parameterless constructor.
        /// </summary>
        public PG_FFBew2000Tabs()
        {
            this.Realloc_PG_Data(1, string.Empty, true);
        }

        public PG_FFBew2000Tabs(string FFBewehrung,bool serialized)
        {
            this.Realloc_PG_Data(1, FFBewehrung, serialized);
        }

        public void SetAttributes(string svgFile)
        {
            // Passing true skips any custom type descriptor, so the attribute collections edited
            // below are those of this component's own properties.
            PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(this, true);
            foreach (PropertyDescriptor descriptor in properties)
            {
                if (descriptor.Name == "Position")
                {
                    PropertySvgAttribute.SetAttributes(descriptor.Attributes, svgFile, string.Empty, false);
                }
                if (descriptor.Name == "PositionExtended")
                {
                    PropertySvgAttribute.SetAttributes(descriptor.Attributes, svgFile, string.Empty, false);
                }
            }        
        }

        /// <summary>
        /// Needs at least one allocated entry; after Realloc_PG_Data with length 0 this index
        /// throws.
        /// </summary>
        public void SendAllValuesToDormerio()
        {
            m_Position[0].SendAllValuesToDormerio();
        }


        [PropertySvg(ActiveSvgFile = "FFBiegeform"), Browsable(true),
        GlobalizedProperty(DisplayNameId = "IDS_POSITION"), PropertyOrder(0)]
        public PG_BewBaseForm_Data[] Position
        {
            get { return m_Position; }
            set { m_Position = value; }
        }


        [PropertySvg(ActiveSvgFile = "FFBiegeform"), Browsable(true),
        GlobalizedProperty(DisplayNameId = "IDS_POSITION_EXTEND"), PropertyOrder(2)]
        public PG_BewPosExtend_Data[] PositionExtended
        {
            get { return m_PosExtended; }
            set { m_PosExtended = value; }
        }

        /// <summary>
        /// Replaces both arrays outright, dropping earlier entries, and always returns true.
        /// Example: length 2, form "ExpForm13", serialized false gives two
        /// PG_BewExpForm_Data("ExpForm13") and two PG_BewPosExtend_Data.
        /// </summary>
        public bool Realloc_PG_Data(int length, string form, bool serialized)
        {
            int ii;
            // Ordinal, case-sensitive comparison; a null form also takes this branch.
            if (form != "Frei")
            {
                m_Position = new PG_BewExpForm_Data[length];
                if (serialized)
                {
                    for (ii = 0; ii < length; ii++)
                    {
                        m_Position[ii] = new PG_BewExpForm_Data();
                    }
                }
                else
                {
                    for (ii = 0; ii < length; ii++)
                    {
                        m_Position[ii] = new PG_BewExpForm_Data(form);
                    }
                }
            }
            else
            {
                m_Position = new PG_BewFreieForm_Data[length];
                if (serialized)
                {
                    for (ii = 0; ii < length; ii++)
                    {
                        // The serialized free form receives the flag, while the serialized
                        // expression form above gets no argument; in non-serialized mode it is the
                        // other way round.
                        m_Position[ii] = new PG_BewFreieForm_Data(serialized);
                    }
                }
                else
                {
                    for (ii = 0; ii < length; ii++)
                    {
                        m_Position[ii] = new PG_BewFreieForm_Data();
                    }
                }
            }
            m_PosExtended = new PG_BewPosExtend_Data[length];
            for (ii = 0; ii < length; ii++)
            {
                m_PosExtended[ii] = new PG_BewPosExtend_Data();
            }
            return true;
        }


    }
}
