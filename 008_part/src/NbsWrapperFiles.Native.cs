// The rest of NbsWrapperFiles: the native functions of the host's file and document lists that
// NbsWrapperFiles.cs calls, and readDocName. Signatures from the call sites; the host's library is
// not rebuilt, so the calls work only inside the host.
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

partial class NbsWrapperFiles : NbsModule
{
	/// <summary>
	/// Copies the path of an XML document into a native string.
	/// </summary>
	private unsafe void readDocName(NbsString* docName, string path)
	{
		setNbsString(docName, path);
	}

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsExport_Files_addFile(NbsFiles* p0, int p1);

	/// <summary>
	/// Adds a document; the list takes over the string.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsExport_Files_addDocument(NbsDocuments* p0, NbsString* p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Files_getFileCount(NbsFiles* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Files_getFile(NbsFiles* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern int NbsImport_Files_getDocCount(NbsDocuments* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	private unsafe static extern NbsString* NbsImport_Files_getDoc(NbsDocuments* p0, int p1);
}
