// The rest of Module1 that part 008 (NbsWrapperRead, NsuWrapperRead) calls: members of the host's
// building-structure classes (constructors, destructors, the lists of a node or of the root).
// Declared nowhere in Module1.cs; written in its form from the call sites. The host's library is
// not rebuilt, so the calls work only inside the host.
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module1
{
	/// <summary>
	/// The documents of a node.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDocuments* GetNodeDocuments(NbsNode* p0);

	/// <summary>
	/// The user-defined attributes of a node.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsUserDefinedAttributes* GetNodeUserDefinedAttributes(NbsNode* p0);

	/// <summary>
	/// The host's attributes of a node.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDormerioAttributes* GetNodeDormerioAttributes(NbsNode* p0);

	/// <summary>
	/// The file numbers of the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsFiles* GetStructureFiles(NbsBuildingStructure* p0);

	/// <summary>
	/// The documents of the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDocuments* GetStructureDocuments(NbsBuildingStructure* p0);

	/// <summary>
	/// The user-defined attributes of the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsUserDefinedAttributes* GetStructureUserDefinedAttributes(NbsBuildingStructure* p0);

	/// <summary>
	/// The host's attributes of the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsDormerioAttributes* GetStructureDormerioAttributes(NbsBuildingStructure* p0);

	/// <summary>
	/// The internal attributes of the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsInternalAttributes* GetStructureInternalAttributes(NbsBuildingStructure* p0);

	/// <summary>
	/// The id of the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsString* GetStructureId(NbsBuildingStructure* p0);

	/// <summary>
	/// Destructs a user-defined node; the storage is released with delete.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructUserDefinedNode(NbsUserDefinedNode* p0);

	/// <summary>
	/// Destructs a site.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructSiteNode(NbsSite* p0);

	/// <summary>
	/// Destructs a construction.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructConstructionNode(NbsConstruction* p0);

	/// <summary>
	/// Destructs a building.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructBuildingNode(NbsBuilding* p0);

	/// <summary>
	/// Destructs a storey.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructStoreyNode(NbsStorey* p0);

	/// <summary>
	/// Destructs a storey part.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructStoreyPartNode(NbsStoreyPart* p0);

	/// <summary>
	/// Destructs a string.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void DestructNbsString(NbsString* p0);

	/// <summary>
	/// Constructs a user-defined node with name and id in the storage given.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsUserDefinedNode* ConstructUserDefinedNode(NbsUserDefinedNode* p0, NbsString* p1, NbsString* p2);

	/// <summary>
	/// Constructs a storey part with name and id in the storage given (0x38 bytes).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsStoreyPart* ConstructStoreyPartNode(NbsStoreyPart* p0, NbsString* p1, NbsString* p2);

	/// <summary>
	/// Constructs a storey with name and id.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsStorey* ConstructStoreyNode(NbsStorey* p0, NbsString* p1, NbsString* p2);

	/// <summary>
	/// Constructs a building with name and id.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsBuilding* ConstructBuildingNode(NbsBuilding* p0, NbsString* p1, NbsString* p2);

	/// <summary>
	/// Constructs a construction with name and id.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsConstruction* ConstructConstructionNode(NbsConstruction* p0, NbsString* p1, NbsString* p2);

	/// <summary>
	/// Constructs a site with name and id.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsSite* ConstructSiteNode(NbsSite* p0, NbsString* p1, NbsString* p2);

	/// <summary>
	/// Constructs an empty string in the storage given (0x20 bytes).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NbsString* ConstructNbsString(NbsString* p0);

	/// <summary>
	/// Forbids a node or file type at the root.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetStructureUnavailable(NbsBuildingStructure* p0, int p1);

	/// <summary>
	/// Forbids a node type or item at a node.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern void SetNodeUnavailable(NbsNode* p0, int p1);

	/// <summary>
	/// Constructs a list leaf of a summary with its name in the storage given (NsuWrapperRead's
	/// readLists; the list counterparts of ConstructViewLeaf and AddView in Module1.cs).
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NsuListLeaf* ConstructListLeaf(NsuListLeaf* p0, sbyte* p1);

	/// <summary>
	/// Constructs a list node of a summary with its name in the storage given.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern NsuListNode* ConstructListNode(NsuListNode* p0, sbyte* p1);

	/// <summary>
	/// Adds a list element; the lists take it over.
	/// </summary>
	[DllImport("DorteTo", SetLastError = true, CallingConvention = CallingConvention.ThisCall), MethodImpl(MethodImplOptions.Unmanaged), SuppressUnmanagedCodeSecurity]
	public unsafe static extern int AddList(NsuLists* p0, NsuListElement* p1);
}
