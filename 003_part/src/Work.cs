/*
 * Shares static state program-wide: a form, an unmanaged parameter pointer, an integer result and
 * a thread.
 */
using Dormebex.KostentachoGUI;
using System.Xml.Serialization;
using System.Threading;

class Work
{
    public static KostentachoForm m_pDlg = null;
    public static unsafe ElraRenParameter* m_pParameter = null;
    public static int m_ReturnValue = 0;
    public static Thread m_pThread = null;
}
