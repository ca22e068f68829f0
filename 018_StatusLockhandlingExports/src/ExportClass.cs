/*
 * Moves a status type and a locking type between native memory and the change data of a
 * status/lock dialog, and wraps a native window handle for Windows Forms. The native pointers are
 * held in static fields, so they must be set before StatusLockParams is called and must stay valid
 * while it runs.
 */
using System;
using Dormebex.NemPropertyGrid;
using Dormebex.Interfaces;
using Dormebex.NemPropertyGrid.General;
using Dormebex.NemPropertyGrid.Base;
using Dormebex.CallNemAct;
using Dormebex.FertigteileGUI.StatusLockHandlingGUI;
using System.Threading;
using System.Windows.Forms;
using Dormebex.WelcherHaken;

namespace StatusLockhandlingExports
{
    class WindowWrapper : IWin32Window
    {
        private IntPtr _hwnd;

        /// <summary>
        /// Keeps the raw handle as an IntPtr so Handle can return it through IWin32Window.
        /// </summary>
        public unsafe WindowWrapper(HWND__* handle)
        {
            _hwnd = (IntPtr) handle;
        }


        public virtual IntPtr Handle
        {
            get
            {
                return _hwnd;
            }
        }
    }
	partial class StatusLockhandling_Work
    {
		/// <summary>
		/// When iken is 0, the native values are copied into pDlg.pg_ChangeData; any other value
		/// writes them back. A null pointer or null change data skips that copy.
		/// </summary>
		static public unsafe void StatusLockParams(StatusLockHandlingDlg pDlg, int iken)
		{
			if (iken == 0)//store
			{
				if (pDlg.pg_ChangeData != null)
				{
					if (m_iStatusType != null)
					{
						// The status type is read and written at the address that Module1.wh
						// returns, not at m_iStatusType itself.
						uint* pUInt = (UInt32*) Module1.wh(m_iStatusType);
						pDlg.pg_ChangeData.StatusType = *pUInt;
					}
					if (m_iLockingType != null)
					{
						// The native locking value is read as an int and then cast to
						// NemNETLockingType.
						pDlg.pg_ChangeData.LockingType = (NemNETLockingType)(*(int*)m_iLockingType);
					}
				}
			}
			else//restore
			{
				if (pDlg.pg_ChangeData != null)
				{
					if (m_iStatusType != null)
					{
						*(uint*)Module1.wh(m_iStatusType) = pDlg.pg_ChangeData.StatusType;
					}
					if (m_iLockingType != null)
					{
						*(int*)m_iLockingType = (int)pDlg.pg_ChangeData.LockingType;
					}
				}
			}
		}
        /// <summary>
        /// These static fields are shared by every call.
        /// </summary>
        static public System.Threading.AutoResetEvent m_autoEvent;
        static public int m_ReturnValue;
        static public unsafe NemGUIParameter* m_pParameter;
        static public FertigteilType m_pFertigteilType;
        static public unsafe NmBtAddress* m_iStatusType;
        static public unsafe NmFtLockingType* m_iLockingType;
    }
}
