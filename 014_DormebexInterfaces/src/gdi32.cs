/*
 * Imports DeleteObject, which frees a GDI object handle such as a bitmap.
 */
using System;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
    public class gdi32
    {
        [DllImport("gdi32.dll")]
        public static extern bool DeleteObject(IntPtr hObject);
    }
}
