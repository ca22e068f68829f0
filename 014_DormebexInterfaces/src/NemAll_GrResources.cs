/*
 * Fetches GDI bitmaps from NemAll_GrResources10.dll by resource ID, with or without a size, and
 * passes the transparent colour as separate R, G and B ints. Each of the four public overloads
 * returns IntPtr.Zero without calling native code unless mallpl.IsDormerioStartDone() is true. A
 * non-zero result is a GDI handle, which gdi32.DeleteObject can release.
 */
using System;
using System.Drawing;
using System.Runtime.InteropServices;

namespace Dormebex.Interfaces
{
    public class NemAll_GrResources
    {
        private const string NemAll_GrResources_DLL = "NemAll_GrResources10.dll";
        static IntPtr HINSTANCE = IntPtr.Zero;

        /// <summary>
        /// Both imports share one C# name, so EntryPoint binds this size-taking version to its own
        /// exported name; the other import binds by its method name.
        /// </summary>
        [DllImport(NemAll_GrResources_DLL, EntryPoint = "NemAll_GrResources_getGDIBitmapSize")]
        private static extern IntPtr NemAll_GrResources_getGDIBitmap(int size, int bitmapID, int R, int G, int B);
        
        [DllImport(NemAll_GrResources_DLL)]
        private static extern IntPtr NemAll_GrResources_getGDIBitmap(int bitmapID, int R, int G, int B);

        public static IntPtr getGDIBitmap(NA_BitmapSize size, GrResourcesType bitmapID, Color transparent)
        {
            if (mallpl.IsDormerioStartDone())
            {
                return NemAll_GrResources_getGDIBitmap((int)size, (int)bitmapID, transparent.R, transparent.G, transparent.B);
            }
            return IntPtr.Zero;
        }

        public static IntPtr getGDIBitmap(GrResourcesType bitmapID, Color transparent)
        {
            if (mallpl.IsDormerioStartDone())
            {
                return NemAll_GrResources_getGDIBitmap((int)bitmapID, transparent.R, transparent.G, transparent.B);
            }
            return IntPtr.Zero;
        }

        /// <summary>
        /// These int overloads accept size and ID values directly, including values that have no
        /// enum member.
        /// </summary>
        public static IntPtr getGDIBitmap(int size, int bitmapID, Color transparent)
        {
            if (mallpl.IsDormerioStartDone())
            {
                return NemAll_GrResources_getGDIBitmap(size, bitmapID, transparent.R, transparent.G, transparent.B);
            }
            return IntPtr.Zero;
        }

        public static IntPtr getGDIBitmap(int bitmapID, Color transparent)
        {
            if (mallpl.IsDormerioStartDone())
            {
                return NemAll_GrResources_getGDIBitmap(bitmapID, transparent.R, transparent.G, transparent.B);
            }
            return IntPtr.Zero;
        }      
    }
}
