/*
 * Builds the display text for one layout cell border. The Border setter splits an AnchorStyles
 * value into two edge groups plus a marker bit. ToString then joins a label with the localized
 * edge names supplied by a private converter. An empty label stands for the page border, both in
 * ToString's fallback text and in isPageBorder.
 */
using System;
using System.Windows.Forms;
using Dormebex.PropertyGrid.Descriptor;

namespace Dormebex.PrecastUnits.Catalog.Layout
{
    public class CellBorder : DynamicTypeDescriptor
    {
        #region Members

        private AnchorStyles m_Horizontal;
        private AnchorStyles m_Vertical;
        private string m_Label = String.Empty;
        private bool m_bIsViewCell = false;
        private bool m_bBauteil = false;

        #endregion //Members

        public CellBorder()
        {
        }
        /// <summary>
        /// Pairs each single AnchorStyles edge with a catalog text and pairs None with an empty
        /// string; combined flags such as Left | Right have no pair of their own here.
        /// </summary>
        private class Converter_AnchorStyles : Dormebex.TypeConverters.Converter_EnumString
        {
            public Converter_AnchorStyles() : base(typeof(AnchorStyles))
            {
                addPair(AnchorStyles.None      , String.Empty);
                addPair(AnchorStyles.Left      , Resources.getStringCatalog(9600457, "links",  -1));
                addPair(AnchorStyles.Top       , Resources.getStringCatalog(9600455, "oben",   -1));
                addPair(AnchorStyles.Right     , Resources.getStringCatalog(9600458, "rechts", -1));
                addPair(AnchorStyles.Bottom    , Resources.getStringCatalog(9600456, "unten",  -1));
            }
        }

        public override string ToString()
        {
            Converter_AnchorStyles converter = new Converter_AnchorStyles();
            String s = String.Empty;
            if (m_Label.Length == 0)
            {
                s += Resources.getString("9700382_2");
            }
            else
            {
                s += m_Label;
            }
            if (m_Vertical != AnchorStyles.None)
            {
                s +=  ", ";
                s += converter.ConvertToString(m_Vertical);
                if (m_bBauteil) s += "*";
            }
            if (m_Horizontal != AnchorStyles.None)
            {
                // The separator depends on whether the Left/Right part was already written: ", "
                // opens the edge list, "/" joins the second group to the first.
                if (m_Vertical == AnchorStyles.None)
                {
                    s += ", ";
                }
                else s += "/";
                s += converter.ConvertToString(m_Horizontal);
                if (m_bBauteil) s += "*";
            }
            return s;
        }

        public String Label
        {
            set { m_Label = value; }
        }

        public bool IsView
        {
            get { return m_bIsViewCell; }
            set { m_bIsViewCell = value; }
        }

        /// <summary>
        /// Write-only setter. m_Horizontal keeps only the Top/Bottom bits and m_Vertical only the
        /// Left/Right bits, and bit 4096 switches on the "*" suffix in ToString.
        /// </summary>
        public AnchorStyles Border
        {
            set
            {
                m_Horizontal = value & (AnchorStyles.Top | AnchorStyles.Bottom);
                m_Vertical = value & (AnchorStyles.Left | AnchorStyles.Right);
                m_bBauteil = (value & (AnchorStyles)4096) == (AnchorStyles)4096;
            }
        }

        public bool isPageBorder()
        {
            return m_Label.Length == 0;
        }
    }
}
