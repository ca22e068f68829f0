/*
 * Adapts a native window pointer into an IWin32Window whose Handle returns that same address.
 */
using System;
using System.Windows.Forms;

namespace SteelProfileExports
{
	class WindowWrapper : IWin32Window
	{
		IntPtr _hwnd;
		public unsafe WindowWrapper(HWND__* handle)
		{
			// Casting through void* keeps the address unchanged.
			IntPtr p = (System.IntPtr)(void*)handle;
			_hwnd = p;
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
