/*
 * Wraps one mark-number settings object as a top-level property-grid data class. It shows that
 * object as a single expandable "MARK_NUMBER" entry, and forwards loading and saving to it.
 */
using NPG  = Dormebex.PropertyGrid;
using ElsatraDC = Dormebex.DatabaseCommand;
using ElsatraTC = Dormebex.TypeConverters;
using ElsatraPV = Dormebex.PropertyGrid.Commands;
using Dormebex.DordaVik.PG_Data;
using System.Resources;
using ElsatraInterfaces=Dormebex.Interfaces;
using System.ComponentModel;
using Dormebex.PrecastUnit.Supplement.UI;

namespace Dormebex.PrecastUnit.UI
{
    public class MarkNumber: AllDataBaseClass, IDialogDataExchange
    {
        private MarkNumberProperties m_Properties;
        public MarkNumber()
        {
            m_Properties=new MarkNumberProperties();
        }
        [NPG.Attribut.PropertyOrder(1)]
        [Browsable(true)]
        [NPG.Attribut.GlobalizedProperty(DisplayNameId = "MARK_NUMBER")]
        public MarkNumberProperties Properties
        {
            get
            {
                return m_Properties;
            }
        }
        /// <summary>
        /// Passes the direction flag straight to the nested properties, which read or write the
        /// native settings.
        /// </summary>
        public bool UpdateData(bool bSaveAndValidate)
        {
            return m_Properties.UpdateData(bSaveAndValidate);
        }
    }
}
