// The flat C functions of the host's building-structure library that NbsWrapperWrite calls to
// walk a native building structure: ids and names as wide strings, the attribute, file and
// document lists of the root and of each node, the child nodes, the node kinds and what each node
// allows. Signatures from the call sites; the library is the host's and is not rebuilt, so the
// calls work only inside the host. The mixed assembly's own image is DorteTo (see Module1.cs).
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal static class NbsWrapperFuncs
{
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern IntPtr NBSBuildingStructureGetIDW(NbsBuildingStructure* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsUserDefinedAttributes* NBSBuildingStructureGetUserDefinedAttributes(NbsBuildingStructure* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDormerioAttributes* NBSBuildingStructureGetDormerioAttributes(NbsBuildingStructure* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsInternalAttributes* NBSBuildingStructureGetInternalAttributes(NbsBuildingStructure* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsFiles* NBSBuildingStructureGetFiles(NbsBuildingStructure* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDocuments* NBSBuildingStructureGetDocuments(NbsBuildingStructure* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsNodes* NBSBuildingStructureGetNodes(NbsBuildingStructure* p0);

	/// <summary>
	/// Whether the root allows the node or file type (NBSNODE_TYPE_*, NBSFILE_*).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	[return: MarshalAs(UnmanagedType.U1)]
	public unsafe static extern bool NBSBuildingStructureAvailableNodeType(NbsBuildingStructure* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodesGetCount(NbsNodes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsNode* NBSNodesGetNode(NbsNodes* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeIsSite(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeIsConstruction(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeIsBuilding(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeIsStorey(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeIsStoreyPart(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeIsUserDefined(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsNodes* NBSNodeGetNodes(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern IntPtr NBSNodeGetNameW(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern IntPtr NBSNodeGetIDW(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsUserDefinedAttributes* NBSNodeGetUserDefinedAttributes(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDormerioAttributes* NBSNodeGetDormerioAttributes(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsInternalAttributes* NBSNodeGetInternalAttributes(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsFiles* NBSNodeGetFiles(NbsNode* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDocuments* NBSNodeGetDocuments(NbsNode* p0);

	/// <summary>
	/// 0 when the node allows the node type or item (NBSNODE_*), otherwise the restriction.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSNodeAllowedNodeType(NbsNode* p0, int p1);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSDormerioAttributesGetCount(NbsDormerioAttributes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSInternalAttributesGetCount(NbsInternalAttributes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSUserDefinedAttributesGetCount(NbsUserDefinedAttributes* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSFilesGetCount(NbsFiles* p0);

	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.Cdecl), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int NBSDocumentsGetCount(NbsDocuments* p0);
}
