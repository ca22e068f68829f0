/*
 * Extends the Input_Fixture part selection with a position object that the grid edits through
 * Editor_FixtureLage. Every constructor gives the instance its own PG_FixtureLage_Data, and the
 * copy paths copy position values rather than sharing the source's object.
 */
using System.ComponentModel;
using System.Drawing.Design;
using Dormebex.FertigteileGUI.Input_Einbauteil;
using Dormebex.NemValidationRules;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.UITypeEditors;
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.Editors;
using Dormebex.FertigteileGUI.StringTables;

namespace Dormebex.FertigteileGUI.PG_Data
{
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
    public class PG_InputFixtureLage_Data : Input_Fixture
    {
        private PG_FixtureLage_Data m_Lage;

        [PropertyOrder(3), // dritte Eigenschaft
        Editor(typeof(Dormebex.FertigteileGUI.Editors.Editor_FixtureLage), typeof(System.Drawing.Design.UITypeEditor)),
        GlobalizedProperty(DisplayNameId = "IDS_LAGEPOINT",
                           DescriptionId = "IDS_LAGEPOINT_DESC"),
        PropertyGrResourcesType(NemGrRetFunc.IMG_FIXTURELAGE)]
        public PG_FixtureLage_Data Lage
        {
            get { return m_Lage; }
            // The setter keeps the given reference as it is, unlike the copy paths, which copy
            // values.
            set { m_Lage = value; }
        }


        public PG_InputFixtureLage_Data()
            : base()
        {
            m_Lage = new PG_FixtureLage_Data();
        }

        /// <summary>
        /// Passes the file and entry numbers to the base class and starts with a default position
        /// at the origin.
        /// </summary>
        public PG_InputFixtureLage_Data(uint datai, uint eintrag)
            : base(datai, eintrag)
        {
            m_Lage = new PG_FixtureLage_Data();
        }

        // copy constructor
        public PG_InputFixtureLage_Data(PG_InputFixtureLage_Data orig_data)
            : base(orig_data.m_uiEinbauteilDatei, orig_data.m_uiEinbauteilEintrag)
        {
            // The copy gets its own Lage object holding the values of the original, so editing one
            // does not change the other.
            m_Lage = new PG_FixtureLage_Data();
            m_Lage.SetTheLageData(orig_data.Lage);
        }

        // Die lokale Komponenten von Base Input Klasse werden zugewiesen
        public void SetTheEBT_Data(PG_InputFixtureLage_Data orig_data)
        {
            this.m_uiEinbauteilDatei = orig_data.m_uiEinbauteilDatei;
            this.m_uiEinbauteilEintrag = orig_data.m_uiEinbauteilEintrag;
            // Copies into the existing Lage object in place, which relies on m_Lage being
            // non-null, as each constructor leaves it.
            m_Lage.SetTheLageData(orig_data.Lage);
        }
    }// end public class PG_InputFixtureLage_Data : Input_Fixture
}
