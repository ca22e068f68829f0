/*
 * Imports LoadLibrary and FreeLibrary. LoadLibrary sets the last error, so after an IntPtr.Zero
 * result Marshal.GetLastWin32Error gives the cause.
 */
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
    public class NemAll_Kernel32
    {
        [DllImport("kernel32.dll", SetLastError=true, CharSet=CharSet.Auto)]
        public static extern System.IntPtr LoadLibrary(string libname);
		
		[DllImport("kernel32.dll", CharSet=CharSet.Auto)]
        public static extern bool FreeLibrary (System.Runtime.InteropServices.HandleRef hModule);
    }
}
