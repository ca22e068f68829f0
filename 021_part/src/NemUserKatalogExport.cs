using System;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Windows.Forms;

using Dormebex.UserCatalog;

[assembly: InternalsVisibleTo("UserCatalog.Tests")]

/// <summary>
/// The export entry point the host calls (in place of the mixed-mode DLL's native export).
/// </summary>
public static class NemUserKatalogExport
{
    /// <summary>
    /// Shows the user catalogue on its own STA thread over the host window hWndParent and waits for
    /// it. On OK writes the chosen entry's attributes (subEntries: those of its sub-entries, each
    /// with its position) through Work.attribXML and returns the file's name; null otherwise.
    /// </summary>
    public static unsafe string RunUserKatalog(IntPtr hWndParent, bool subEntries)
    {
        string docName = null;
        Work.hWndParent = (HWND__*)hWndParent;
        Work.node = null;
        Work.codetext = null;
        Work.m_pThread = new Thread(() =>
        {
            Work.m_pDlg = new demokatalog();
            Work.m_ReturnValue = (int)Work.m_pDlg.ShowDialog(new WindowWrapper(Work.hWndParent));
            if (Work.m_ReturnValue == (int)DialogResult.OK)
            {
                Work.node = Work.m_pDlg.SelectedNode;
                Work.codetext = Work.node.Text;
                docName = Work.attribXML(Work.node, Work.m_pDlg, subEntries);
            }
            Work.m_pDlg.Dispose();
        });
        Work.m_pThread.SetApartmentState(ApartmentState.STA);
        Work.m_pThread.Start();
        Work.m_pThread.Join();
        return docName;
    }
}
