using System;
using Dormebex.Masslinie.TypeConverters;
using Dormebex.PropertyGrid.Attribut;
using System.ComponentModel;
using System.Drawing.Design;

namespace Dormebex.Masslinie.PG_Data
{
    /// <summary>
    /// Class to manage the properties that are visible in a PropertyGrid for displaying the data of a MasslinieObjektABD.
    /// <br>Type without linked members.</br>
    /// </summary>
    [GlobalizedType(BaseName = "NPMasslinieStringTable", Properties_Sort = false)]
    public class VerlegetextABD : VerlegetextBase
    {
        #region "Eigenschaften"

        /// <summary>
        /// Type of pointer.
        /// <br>OFF
        /// <br>AUTO
        /// <br>MANU</br>
        /// </summary>
        private TextPointers m_TextPointer = TextPointers.Off;
        /// <summary>
        /// Gets or sets the pointer type.
        /// </summary>
        [GlobalizedProperty(DisplayNameId = "IDS_TEXTZEIGER",
                            DescriptionId = "IDS_TEXTZEIGER_DESC",
                            CategoryId = "IDS_EIGENSCHAFTEN",
                            CategoryOrder = 1
        )]
        [Browsable(true)]
        [PropertyOrder(1)]
        public TextPointers TextPointer
        {
            // This property takes PropertyOrder 1, the gap left between Place at 0 and ShowSymbol
            // at 2 in the base class. The pointer choice therefore shows between those two rows.
            get { return m_TextPointer; }
            set { m_TextPointer = value; }
        }

        #endregion

        #region Default Konstruktor

        /// <summary>
        /// Default constructor of VerlegetextABD;
        /// </summary>
        public VerlegetextABD()
        { }

        #endregion
    }
}
