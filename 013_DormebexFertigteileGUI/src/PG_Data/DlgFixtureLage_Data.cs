/*
 * Wraps one PG_FixtureLage_Data position record as the single property of a dialog data object, so
 * the whole position can be shown in a property grid under the IDS_LAGEPOINT_DESC label.
 */
using System.Collections; // für den ArrayList
using System.ComponentModel;
using Dormebex.DordaVik.PG_Data;
using Dormebex.FertigteileGUI.StringTables;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.Interfaces;
using Dormebex.TypeConverters;
using Dormebex.UITypeEditors;
using Dormebex.FertigteileGUI.UITypeEditors;
using Dormebex.NemValidationRules;
using System.Drawing.Design;           // für die Toolboxanbindung der EditorStyle

namespace Dormebex.FertigteileGUI.PG_Data
{
    [GlobalizedType(BaseName = "IxsaVexStringTable")]
    public class DlgFixtureLage_Data : AllDataBaseClass
    {
        #region Member Variables
        /// <summary>
        /// Not assigned in this class, so it stays null until the setter runs; the setter keeps the
        /// caller's reference, so edits made through it reach the caller's object.
        /// </summary>
        private PG_FixtureLage_Data m_fixtuerLage;
        #endregion

        // Fixtureposition
        [Browsable(true)]
        [PropertyOrder(0),
        GlobalizedProperty(DisplayNameId = "IDS_LAGEPOINT_DESC")]
        public PG_FixtureLage_Data FixtureLage_Data
        {
            get { return m_fixtuerLage; }
            set { m_fixtuerLage = value; }
        }
    }// end public class DlgFixtureLage_Data : AllDataBaseClass
}
