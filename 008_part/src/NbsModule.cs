// The host's wide strings (NbsString) as the wrappers of part 008 use them: the native functions
// that make, measure, copy and free one, and the copies between such a string and a managed
// string. The wrappers call these functions unqualified, as free functions of the host's library;
// they reach them here as members of their base class NbsModule. The library is the host's and is
// not rebuilt, so the calls work only inside the host.
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal class NbsModule
{
	/// <summary>
	/// The text of a native string as a managed string.
	/// </summary>
	internal unsafe static string GetString(NbsString source)
	{
		char[] buffer = new char[NbsString_length(&source) + 1];
		fixed (char* pChar = buffer)
		{
			NbsString_copyToBuffer(&source, pChar);
			return new string(pChar);
		}
	}

	/// <summary>
	/// Copies a managed string into a native string; null gives an empty string.
	/// </summary>
	internal unsafe static void setNbsString(NbsString* target, string source)
	{
		fixed (char* pChar = source ?? string.Empty)
		{
			NbsString_copyFromBuffer(target, pChar);
		}
	}

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	internal unsafe static extern NbsString* new_NbsString();

	/// <summary>
	/// The number of characters, without the terminator.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	internal unsafe static extern int NbsString_length(NbsString* p0);

	/// <summary>
	/// Copies the characters and a terminator into a buffer of at least length + 1 UTF-16 units.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	internal unsafe static extern void NbsString_copyToBuffer(NbsString* p0, char* p1);

	/// <summary>
	/// Sets the string to the zero-terminated UTF-16 text of the buffer: the counterpart of
	/// copyToBuffer, which the files do not call; setNbsString copies through it.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	internal unsafe static extern void NbsString_copyFromBuffer(NbsString* p0, char* p1);

	/// <summary>
	/// Destructs the string and, when p1 is 1, frees it (a deleting destructor).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	internal unsafe static extern void NbsString_destroy(NbsString* p0, int p1);

	/// <summary>
	/// Destructs the string without freeing its storage, which the caller releases with delete.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	internal unsafe static extern void NbsString_destruct(NbsString* p0);

	/// <summary>
	/// Releases storage from Module1.new.
	/// </summary>
	internal unsafe static void @delete(void* p0)
	{
		Module1.delete(p0);
	}
}

// The namespace NbsWrapperFiles and NbsWrapperAttributes import: the XML classes under their other
// name. The files name each of them in full as Dormebex.BIMTypes, so nothing more is needed here.
namespace ObvoNia_BIM_BuildingStructure
{
}
