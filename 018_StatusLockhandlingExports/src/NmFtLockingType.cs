// The native struct only the status and locking export receives (the shared ones: NativeStructs.cs).
using System.Runtime.InteropServices;

/// <summary>The host's locking level of a precast unit (an int: 0 none, 1 geometry, 2 attributes, 9 all).</summary>
[StructLayout(LayoutKind.Sequential, Size = 4)]
public struct NmFtLockingType
{
    public int m_value;
}
