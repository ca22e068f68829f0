using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[assembly: InternalsVisibleTo("DormerioHost")]
[assembly: InternalsVisibleTo("Precast.Tests")]

/// <summary>
/// What the entry points took from the C++ runtime: operator new and delete on the native heap and
/// NemGUIParameter's copy constructor.
/// </summary>
internal partial class Module1
{
    internal unsafe static void* @new(uint size)
    {
        return (void*)Marshal.AllocHGlobal((int)size);
    }

    internal unsafe static void delete(void* p)
    {
        if (p != null)
            Marshal.FreeHGlobal((IntPtr)p);
    }

    internal unsafe static NemGUIParameter* GuiParameterCopy(NemGUIParameter* target, NemGUIParameter* source)
    {
        *target = *source;
        return target;
    }
}
