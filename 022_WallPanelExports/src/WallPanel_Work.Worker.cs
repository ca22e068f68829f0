using System.Windows.Forms;
using Dormebex.FertigteileGUI.WallPanelGUI;

namespace WallPanelExports
{
    unsafe partial class WallPanel_Work
    {
        /// <summary>
        /// The dialog thread: sets WallPanelDLGNew's statics from the inputs and the host's
        /// rectangle, fills the dialog's data (every exchange skips what the host did not hand in
        /// or the dialog type does not show), shows it over the host's window, writes the values
        /// back on OK, stores the result and wakes the waiting export.
        /// </summary>
        public static void __CallWallPanelDlg()
        {
            try
            {
                WallPanelDLGNew.DlgType = m_pDlg_Type;
                WallPanelDLGNew.elementtype = m_pElementType;
                WallPanelDLGNew.fertigteiltype = m_pFertigteilType;
                WallPanelDLGNew.modifikation = m_Modifikation;
                if (m_pParameter != null)
                    WallPanelDLGNew.SetDormerioRect(m_pParameter->m_left, m_pParameter->m_right, m_pParameter->m_top, m_pParameter->m_bottom);
                WallPanelDLGNew pDlg = new WallPanelDLGNew();
                DataExchange(pDlg, 0);
                m_ReturnValue = (int)pDlg.ShowDialog(new WindowWrapper(m_pParameter == null ? null : m_pParameter->Window()));
                if (m_ReturnValue == (int)DialogResult.OK)
                    DataExchange(pDlg, 1);
                pDlg.Dispose();
            }
            finally
            {
                m_autoEvent.Set();
            }
        }

        /// <summary>All exchanges between the host's structs and the dialog (0 in, 1 back).</summary>
        public static void DataExchange(WallPanelDLGNew pDlg, int iken)
        {
            WalldesignAttributesDataExchange(pDlg, iken);
            WallAbstHuelsen(pDlg, iken);
            WallInserts(pDlg, iken);
            WallLayerAtributesDataExchange(pDlg, iken);
            WallParamAttributesDataExchange(pDlg, iken);
            if (pDlg.m_wallParamDlg_Data != null)
                WallElementAttributesDataExchange(pDlg.m_wallParamDlg_Data, iken);
        }
    }
}
