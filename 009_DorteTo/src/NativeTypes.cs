// Stand-in for the native types of the host's DLLs and of the C++ runtime that Module1 and the
// dialogs pass by pointer. The host and its DLLs are not rebuilt: each type is an opaque struct
// here, only ever handled through a pointer the native side hands out, but for the fields that
// part 008 reads through such pointers. ArrayData and NbsNode are public because
// FileNumberManagerDlg shows them in its public members.
using System.Runtime.InteropServices;

internal unsafe struct PointerSlot { }
public unsafe struct ArrayData { }
internal unsafe struct CadData { }
internal unsafe struct NbsBuildingStructure { }
internal unsafe struct AttributeSetPointer { }
public unsafe struct NbsNode { }
internal unsafe struct WindowHandle { }
internal unsafe struct NsuSummary
{
	internal NbsString nsu_tag;
	internal NsuViews nsu_views;
	internal NsuLists nsu_lists;
	internal NsuSections nsu_sections;
}
internal unsafe struct CNOI_ArchFreePlanePairStyle { }
internal unsafe struct CNOI_AppException { }
internal unsafe struct AttributePointer { }
internal unsafe struct CNOI_NullReferenceException { }
internal unsafe struct NbsInternalAttribute { }
internal unsafe struct NbsListOfFiles { }
internal unsafe struct CStringList { }
internal unsafe struct CBimTbSelection { }
internal unsafe struct mn { }
internal unsafe struct NsuViews
{
	internal int aii_count;
	internal NsuViewElement* aip_elements;
}
internal unsafe struct NsuSections
{
	internal int aii_count;
	internal NsuSectionElement* aip_elements;
}
internal unsafe struct NbsNodes { }
internal unsafe struct CBimLevelModelIds { }
internal unsafe struct NsuViewNode
{
	internal NsuViews* nvn_subElements;
}
internal unsafe struct NsuViewLeaf
{
	internal NbsFiles nvl_destinations;
}
internal unsafe struct NsuSectionNode
{
	internal NsuSections* nsn_subElements;
}
internal unsafe struct NsuSectionLeaf
{
	internal NbsFiles nse_destinations;
}
internal unsafe struct CBimLevelModelUpdate { }
internal unsafe struct NsuElement { }
internal unsafe struct NbsInternalAttributes
{
	internal int nia_count;
}
internal unsafe struct NbsFiles
{
	internal int nfi_count;
}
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
internal unsafe struct NsuViewElement
{
	internal NbsUserDefinedAttributes nue_userDefAttribList;
	internal NbsDormerioAttributes nue_dormerioAttribList;
	internal NbsInternalAttributes nue_internAttribList;
	internal AnmNodeProperties nue_properties;
	internal int nue_flag;
}
internal unsafe struct NsuSectionElement
{
	internal NbsUserDefinedAttributes nue_userDefAttribList;
	internal NbsDormerioAttributes nue_dormerioAttribList;
	internal NbsInternalAttributes nue_internAttribList;
	internal AnmNodeProperties nue_properties;
	internal int nue_flag;
}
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

// The native types that part 008 (the building-structure bridge, built in this project) adds, and
// the fields of the summary types above that it reads through pointers; each struct holds exactly
// the fields 008 uses, typed as it uses them. The real layout is the host's and is not rebuilt.

/// <summary>A native wide string of the host (0x20 bytes, the size 008 allocates for one).</summary>
[StructLayout(LayoutKind.Sequential, Size = 0x20)]
internal unsafe struct NbsString { }
internal unsafe struct NbsDocuments { }
internal unsafe struct NbsProperties { }
internal unsafe struct NbsLogical { }
internal unsafe struct NbsDormerioAttribute { }
internal unsafe struct NbsUserDefinedAttribute { }
internal unsafe struct NbsUserDefinedNode { }
internal unsafe struct NbsStoreyPart { }

internal unsafe struct NbsDormerioAttributes
{
	internal int naa_count;
}

internal unsafe struct NbsUserDefinedAttributes
{
	internal int nda_count;
}

/// <summary>Name and tag of a summary element (view, list or section).</summary>
internal unsafe struct AnmNodeProperties
{
	internal NbsString anp_name;
	internal NbsString anp_tag;
}

internal unsafe struct NsuLists
{
	internal int aii_count;
	internal NsuListElement* aip_elements;
}

internal unsafe struct NsuListElement
{
	internal NbsUserDefinedAttributes nue_userDefAttribList;
	internal NbsDormerioAttributes nue_dormerioAttribList;
	internal NbsInternalAttributes nue_internAttribList;
	internal AnmNodeProperties nue_properties;
	internal int nue_flag;
}

internal unsafe struct NsuListLeaf
{
	internal NbsString nue_configDirectory;
	internal NbsString nue_configFile;
	internal NbsString nue_configList;
	internal NbsFiles nue_sources;
}

internal unsafe struct NsuListNode
{
	internal NsuLists* nue_members;
}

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
