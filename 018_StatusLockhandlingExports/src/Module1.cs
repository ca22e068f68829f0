using System;
using System.Runtime.CompilerServices;
using System.Threading;
using Dormebex.Interfaces;

[assembly: InternalsVisibleTo("DormerioHost")]
[assembly: InternalsVisibleTo("Precast.Tests")]

/// <summary>
/// The export the host calls for the status and locking dialog (in place of the mixed-mode DLL's
/// native export), written after 019's entry points.
/// </summary>
internal partial class Module1
{
    /// <summary>The status (entry) part of a status address: what StatusLockParams reads and writes.</summary>
    internal static unsafe uint* wh(NmBtAddress* address)
    {
        return address->EintragPtr();
    }

    /// <summary>
    /// Copies the host's parameter block, publishes the inputs through StatusLockhandling_Work's
    /// statics, runs the dialog on its own thread and waits for it. On OK the status and locking
    /// values are written back; returns the dialog's result (1 OK, 2 Cancel).
    /// </summary>
    internal static unsafe int CallStatusLockHandlingDlg(NemGUIParameter* parameter, int fertigteiltype, NmBtAddress* statusType, NmFtLockingType* lockingType)
    {
        StatusLockhandlingExports.StatusLockhandling_Work.m_autoEvent = new AutoResetEvent(initialState: false);
        NemGUIParameter* ptr = (NemGUIParameter*)System.Runtime.InteropServices.Marshal.AllocHGlobal(sizeof(NemGUIParameter));
        *ptr = *parameter;
        StatusLockhandlingExports.StatusLockhandling_Work.m_pParameter = ptr;
        StatusLockhandlingExports.StatusLockhandling_Work.m_pFertigteilType = (FertigteilType)fertigteiltype;
        StatusLockhandlingExports.StatusLockhandling_Work.m_iStatusType = statusType;
        StatusLockhandlingExports.StatusLockhandling_Work.m_iLockingType = lockingType;
        Thread thread = new Thread(new ThreadStart(StatusLockhandlingExports.StatusLockhandling_Work.__CallStatusLockHandlingDlg));
        thread.SetApartmentState(ApartmentState.STA);
        thread.Start();
        StatusLockhandlingExports.StatusLockhandling_Work.m_autoEvent.WaitOne();
        System.Runtime.InteropServices.Marshal.FreeHGlobal((IntPtr)ptr);
        return StatusLockhandlingExports.StatusLockhandling_Work.m_ReturnValue;
    }
}
