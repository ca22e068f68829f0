using System.Windows.Forms;
using Dormebex.FertigteileGUI.StatusLockHandlingGUI;

namespace StatusLockhandlingExports
{
    partial class StatusLockhandling_Work
    {
        /// <summary>
        /// The dialog thread: fills the dialog from the host's values, shows it over the host's
        /// window, writes the values back on OK, stores the result and wakes the waiting export.
        /// </summary>
        static public unsafe void __CallStatusLockHandlingDlg()
        {
            try
            {
                StatusLockHandlingDlg pDlg = new StatusLockHandlingDlg();
                StatusLockParams(pDlg, 0);
                m_ReturnValue = (int)pDlg.ShowDialog(new WindowWrapper(m_pParameter->Window()));
                if (m_ReturnValue == (int)DialogResult.OK)
                    StatusLockParams(pDlg, 1);
                pDlg.Dispose();
            }
            finally
            {
                m_autoEvent.Set();
            }
        }
    }
}
