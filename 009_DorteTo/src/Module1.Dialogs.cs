// The rest of Module1 that the dialogs call and Module1.cs and Module1.Helpers.cs lack. The native entries
// follow the form of Module1.cs (the building-structure library of the host, not rebuilt here).
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;
using System.Text;

internal partial class Module1
{
	/// <summary>
	/// The GUID of a building-structure node as wide text, as the node stores it.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern char* GetNodeGuid(NbsNode* p0);

	/// <summary>
	/// Adds one file number to the files of a node.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int AddFile(NbsFiles* p0, int p1);

	/// <summary>
	/// Placement delete: the storage belongs to the caller, so nothing is freed.
	/// </summary>
	internal unsafe static void delete(void* p0, void* p1)
	{
	}

	/// <summary>
	/// Copies the text into a zero-terminated ANSI string allocated with new; the caller releases
	/// it with delete.
	/// </summary>
	internal unsafe static sbyte* convertStringToLPCTSTR(string text)
	{
		byte[] bytes = Encoding.Default.GetBytes(text ?? string.Empty);
		sbyte* result = (sbyte*)Module1.@new((uint)bytes.Length + 1);
		if (result != null)
		{
			Marshal.Copy(bytes, 0, (System.IntPtr)result, bytes.Length);
			result[bytes.Length] = 0;
		}
		return result;
	}
}
