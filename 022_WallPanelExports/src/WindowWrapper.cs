/*
 * Wraps a native window pointer so it can be passed where Windows Forms APIs take an IWin32Window.
 */
using System;
using System.Windows.Forms;


namespace WallPanelExports
{
	internal class WindowWrapper : System.Windows.Forms.IWin32Window
	{
		IntPtr _hwnd;
		public unsafe WindowWrapper(HWND__ *handle)
		{
			// Only the pointer's address is kept; the wrapper never closes or releases the window.
			this._hwnd = (IntPtr)handle;
		}

		public virtual IntPtr Handle
		{
			get
			{
				return _hwnd;
			}
		}
	}
}
