/*
 * Wraps a native window pointer as an IWin32Window, converting it once to an IntPtr.
 */
using System;
using System.Windows.Forms;

class WindowWrapper : IWin32Window
{
    public unsafe WindowWrapper(HWND__* handle)
    {
        _hwnd = new IntPtr(handle);
    }

    public virtual IntPtr Handle
    {
        get { return _hwnd; }
    }

    private IntPtr _hwnd;
}
