// Stand-in for the native types of the host's DLLs and of the C++ runtime that Module1 and the
// dialogs pass by pointer. The host and its DLLs are not rebuilt: each type is an opaque struct
// here, only ever handled through a pointer the native side hands out. ArrayData and NbsNode are
// public because FileNumberManagerDlg shows them in its public members.
using System.Runtime.InteropServices;

internal unsafe struct PointerSlot { }
public unsafe struct ArrayData { }
internal unsafe struct CadData { }
internal unsafe struct NbsBuildingStructure { }
internal unsafe struct AttributeSetPointer { }
public unsafe struct NbsNode { }
internal unsafe struct WindowHandle { }
internal unsafe struct NsuSummary { }
internal unsafe struct CNOI_ArchFreePlanePairStyle { }
internal unsafe struct CNOI_AppException { }
internal unsafe struct AttributePointer { }
internal unsafe struct CNOI_NullReferenceException { }
internal unsafe struct NbsInternalAttribute { }
internal unsafe struct NbsListOfFiles { }
internal unsafe struct CStringList { }
internal unsafe struct CBimTbSelection { }
internal unsafe struct mn { }
internal unsafe struct NsuViews { }
internal unsafe struct NsuSections { }
internal unsafe struct NbsNodes { }
internal unsafe struct CBimLevelModelIds { }
internal unsafe struct NsuViewNode { }
internal unsafe struct NsuViewLeaf { }
internal unsafe struct NsuSectionNode { }
internal unsafe struct NsuSectionLeaf { }
internal unsafe struct CBimLevelModelUpdate { }
internal unsafe struct NsuElement { }
internal unsafe struct NbsInternalAttributes { }
internal unsafe struct NbsFiles { }
internal unsafe struct NA_BitmapContainer { }
internal unsafe struct CWnd { }
internal unsafe struct CNOI_UUID { }
internal unsafe struct CNOI_RuntimeClass { }
internal unsafe struct tagVARIANT { }
internal unsafe struct rb { }
internal unsafe struct mk { }
internal unsafe struct ValueWrapper { }
internal unsafe struct PointerWrapper { }
internal unsafe struct DokumentAufPlan_t { }
internal unsafe struct NsuViewElement { }
internal unsafe struct NsuSectionElement { }
internal unsafe struct CNOI_FreeAttributeSet { }
internal unsafe struct CNOI_DBObject { }
internal unsafe struct CElsatraHelp { }
internal unsafe struct ri { }
internal unsafe struct ra { }
internal unsafe struct qz { }
internal unsafe struct mq { }
internal unsafe struct mj { }
internal unsafe struct __POSITION { }
internal unsafe struct NbsStorey { }
internal unsafe struct NbsSite { }
internal unsafe struct NbsConstruction { }
internal unsafe struct NbsBuilding { }
internal unsafe struct HINSTANCE__ { }
internal unsafe struct HICON__ { }
internal unsafe struct EFS_ergebnis { }
internal unsafe struct CSize { }
internal unsafe struct CNOI_FreeAttributesStyle { }
internal unsafe struct CNOI_BaseRefCount { }
internal unsafe struct CGdiObject { }
internal unsafe struct _s__ThrowInfo { }
internal unsafe struct _RTL_CRITICAL_SECTION { }
internal unsafe struct NbsAttribute { }
internal unsafe struct HBITMAP__ { }
internal unsafe struct CNOI_Object { }
internal unsafe struct CNOI_FreeByteVecAttribute { }
internal unsafe struct CNOI_FreeAttribute { }
internal unsafe struct CNOI_CommonStyle { }
internal unsafe struct CNOI_ArchFreePlanePair { }
internal unsafe struct CException { }
internal unsafe struct _GUID { }
internal unsafe struct _EXCEPTION_POINTERS { }

/// <summary>Native enum: which kind of plan element a document is loaded as.</summary>
internal enum PlanBasisElement_Ladetyp_t { }

/// <summary>Native enum of the host's bitmap sizes; NA_BmpSize_18 is the 18-pixel size.</summary>
internal enum NA_BitmapSize { NA_BmpSize_18 }

internal unsafe struct CNOI_ArchRoofPlane
{
	internal enum NOI_LIFTING_FLAG { }
}

namespace std
{
	internal unsafe struct jy { }
	internal unsafe struct lu { }
	internal unsafe struct me { }
	internal unsafe struct mo { }
	internal unsafe struct rc { }
	internal unsafe struct rd { }
	internal unsafe struct rh { }
	internal unsafe struct rl { }
	internal unsafe struct exception { }
	internal struct forward_iterator_tag { }
	internal struct random_access_iterator_tag { }
	internal struct _Nonscalar_ptr_iterator_tag { }
	internal struct _Scalar_ptr_iterator_tag { }
	internal struct _Range_checked_iterator_tag { }
	internal struct _Unchanged_checked_iterator_base_type_tag { }
	internal struct _Undefined_move_tag { }
}

namespace ATL
{
	internal unsafe struct cr { }
}

namespace XML_SERVER
{
	internal unsafe struct CXMLServiceSettings { }
}

namespace XML_WRITER
{
	internal unsafe struct CXML_ConfigurationSetting { }
	internal unsafe struct CXML_OffsetValues { }
	internal unsafe struct CXML_SectionToBeUsedSetting { }
}

namespace b
{
	internal struct Progress
	{
		internal struct State { }
	}
	internal struct u { }
}

namespace NativeTypes
{
	/// <summary>Fixed path buffer of 261 bytes (the size AppendPath and CopyPath pass).</summary>
	[StructLayout(LayoutKind.Sequential, Size = 261)]
	internal struct PathBuffer { }

	/// <summary>Fixed path buffer of 181 bytes (the size CopyShortPath and AppendShortPath pass).</summary>
	[StructLayout(LayoutKind.Sequential, Size = 181)]
	internal struct ShortPathBuffer { }
}
