// The XML classes of a building structure (the .nbs tree of sites, constructions, buildings,
// storeys, storey parts and user-defined nodes, each with files, attributes and availability).
// Written from their callers in part 008 (NbsWrapperRead, NbsWrapperWrite, NbsWrapperFiles), with
// only the members these use; XmlSerializer reads and writes them.
using System.Xml.Serialization;

namespace Dormebex.BIMTypes
{
	/// <summary>
	/// The root of a building structure: a node with a version id and the top-level nodes.
	/// </summary>
	[XmlRoot("DormebexBuildingStructure")]
	public class DormebexBuildingStructure : NBS_Node
	{
		public string VersionID { get; set; }

		[XmlElement("Nodes")]
		public NBS_BuildingStructureNodes Item { get; set; }
	}

	/// <summary>
	/// What every node of the structure has: name, id, attributes, files and availability.
	/// </summary>
	[XmlInclude(typeof(DormebexBuildingStructure))]
	[XmlInclude(typeof(NBS_Site))]
	[XmlInclude(typeof(NBS_Construction))]
	[XmlInclude(typeof(NBS_Building))]
	[XmlInclude(typeof(NBS_Storey))]
	[XmlInclude(typeof(NBS_StoreyPart))]
	[XmlInclude(typeof(NBS_UserDefinedStructureChildNode))]
	[XmlInclude(typeof(NBS_UserDefinedSiteChildNode))]
	[XmlInclude(typeof(NBS_UserDefinedConstructionChildNode))]
	[XmlInclude(typeof(NBS_UserDefinedBuildingChildNode))]
	[XmlInclude(typeof(NBS_UserDefinedStoreyChildNode))]
	[XmlInclude(typeof(NBS_UserDefinedStoreyPartChildNode))]
	public class NBS_Node
	{
		[XmlAttribute]
		public string Name { get; set; }

		[XmlAttribute]
		public string NodeID { get; set; }

		public NBS_Attributes Attributes { get; set; }

		public NBS_Files Files { get; set; }

		public NBS_Availability Availability { get; set; }
	}

	public class NBS_Site : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_SiteNodes Item { get; set; }
	}

	public class NBS_Construction : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_ConstructionNodes Item { get; set; }
	}

	public class NBS_Building : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_BuildingNodes Item { get; set; }
	}

	public class NBS_Storey : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_StoreyNodes Item { get; set; }
	}

	public class NBS_StoreyPart : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_StoreyPartNodes Item { get; set; }
	}

	/// <summary>
	/// A user-defined node directly below the root; its children are those of the root.
	/// </summary>
	public class NBS_UserDefinedStructureChildNode : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_BuildingStructureNodes Item { get; set; }
	}

	/// <summary>
	/// A user-defined node below a site; its children are those of a site.
	/// </summary>
	public class NBS_UserDefinedSiteChildNode : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_SiteNodes Item { get; set; }
	}

	/// <summary>
	/// A user-defined node below a construction; its children are those of a construction.
	/// </summary>
	public class NBS_UserDefinedConstructionChildNode : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_ConstructionNodes Item { get; set; }
	}

	/// <summary>
	/// A user-defined node below a building; its children are those of a building.
	/// </summary>
	public class NBS_UserDefinedBuildingChildNode : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_BuildingNodes Item { get; set; }
	}

	/// <summary>
	/// A user-defined node below a storey; its children are those of a storey.
	/// </summary>
	public class NBS_UserDefinedStoreyChildNode : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_StoreyNodes Item { get; set; }
	}

	/// <summary>
	/// A user-defined node below a storey part; its children are those of a storey part.
	/// </summary>
	public class NBS_UserDefinedStoreyPartChildNode : NBS_Node
	{
		[XmlElement("Nodes")]
		public NBS_StoreyPartNodes Item { get; set; }
	}

	public class NBS_BuildingStructureNodes
	{
		[XmlElement("ChildNode")]
		public NBS_BuildingStructureChildNode[] BuildingStructureChildNode { get; set; }
	}

	public class NBS_SiteNodes
	{
		[XmlElement("ChildNode")]
		public NBS_SiteChildNode[] SiteChildNode { get; set; }
	}

	public class NBS_ConstructionNodes
	{
		[XmlElement("ChildNode")]
		public NBS_ConstructionChildNode[] ConstructionChildNode { get; set; }
	}

	public class NBS_BuildingNodes
	{
		[XmlElement("ChildNode")]
		public NBS_BuildingChildNode[] BuildingChildNode { get; set; }
	}

	public class NBS_StoreyNodes
	{
		[XmlElement("ChildNode")]
		public NBS_StoreyChildNode[] StoreyChildNode { get; set; }
	}

	public class NBS_StoreyPartNodes
	{
		[XmlElement("ChildNode")]
		public NBS_StoreyPartChildNode[] StoreyPartChildNode { get; set; }
	}

	/// <summary>
	/// One child of the root: a site, construction, building, storey, storey part or
	/// user-defined node.
	/// </summary>
	public class NBS_BuildingStructureChildNode
	{
		[XmlElement("Site", typeof(NBS_Site))]
		[XmlElement("Construction", typeof(NBS_Construction))]
		[XmlElement("Building", typeof(NBS_Building))]
		[XmlElement("Storey", typeof(NBS_Storey))]
		[XmlElement("StoreyPart", typeof(NBS_StoreyPart))]
		[XmlElement("UserDefinedNode", typeof(NBS_UserDefinedStructureChildNode))]
		public NBS_Node Item { get; set; }
	}

	public class NBS_SiteChildNode
	{
		[XmlElement("Site", typeof(NBS_Site))]
		[XmlElement("Construction", typeof(NBS_Construction))]
		[XmlElement("Building", typeof(NBS_Building))]
		[XmlElement("Storey", typeof(NBS_Storey))]
		[XmlElement("StoreyPart", typeof(NBS_StoreyPart))]
		[XmlElement("UserDefinedNode", typeof(NBS_UserDefinedSiteChildNode))]
		public NBS_Node Item { get; set; }
	}

	public class NBS_ConstructionChildNode
	{
		[XmlElement("Site", typeof(NBS_Site))]
		[XmlElement("Construction", typeof(NBS_Construction))]
		[XmlElement("Building", typeof(NBS_Building))]
		[XmlElement("Storey", typeof(NBS_Storey))]
		[XmlElement("StoreyPart", typeof(NBS_StoreyPart))]
		[XmlElement("UserDefinedNode", typeof(NBS_UserDefinedConstructionChildNode))]
		public NBS_Node Item { get; set; }
	}

	public class NBS_BuildingChildNode
	{
		[XmlElement("Site", typeof(NBS_Site))]
		[XmlElement("Construction", typeof(NBS_Construction))]
		[XmlElement("Building", typeof(NBS_Building))]
		[XmlElement("Storey", typeof(NBS_Storey))]
		[XmlElement("StoreyPart", typeof(NBS_StoreyPart))]
		[XmlElement("UserDefinedNode", typeof(NBS_UserDefinedBuildingChildNode))]
		public NBS_Node Item { get; set; }
	}

	public class NBS_StoreyChildNode
	{
		[XmlElement("Site", typeof(NBS_Site))]
		[XmlElement("Construction", typeof(NBS_Construction))]
		[XmlElement("Building", typeof(NBS_Building))]
		[XmlElement("Storey", typeof(NBS_Storey))]
		[XmlElement("StoreyPart", typeof(NBS_StoreyPart))]
		[XmlElement("UserDefinedNode", typeof(NBS_UserDefinedStoreyChildNode))]
		public NBS_Node Item { get; set; }
	}

	public class NBS_StoreyPartChildNode
	{
		[XmlElement("Site", typeof(NBS_Site))]
		[XmlElement("Construction", typeof(NBS_Construction))]
		[XmlElement("Building", typeof(NBS_Building))]
		[XmlElement("Storey", typeof(NBS_Storey))]
		[XmlElement("StoreyPart", typeof(NBS_StoreyPart))]
		[XmlElement("UserDefinedNode", typeof(NBS_UserDefinedStoreyPartChildNode))]
		public NBS_Node Item { get; set; }
	}

	/// <summary>
	/// The file numbers and documents of a node.
	/// </summary>
	public class NBS_Files
	{
		[XmlElement("File")]
		public NBS_File[] File { get; set; }

		[XmlElement("Document")]
		public NBS_Document[] Document { get; set; }
	}

	public class NBS_File
	{
		[XmlAttribute]
		public int ID { get; set; }
	}

	public class NBS_Document
	{
		[XmlAttribute]
		public string Path { get; set; }
	}

	/// <summary>
	/// Which child nodes, attributes and files a node (or the root) allows, and whether files are
	/// sorted. A missing element means everything is allowed.
	/// </summary>
	public class NBS_Availability
	{
		public bool AnyNode { get; set; } = true;
		public bool Attributes { get; set; } = true;
		public bool Files { get; set; } = true;
		public bool UserDefinedNodes { get; set; } = true;
		public bool Site { get; set; } = true;
		public bool Construction { get; set; } = true;
		public bool Building { get; set; } = true;
		public bool Storey { get; set; } = true;
		public bool StoreyPart { get; set; } = true;
		public bool OneNodeOneTypeOfChildren { get; set; } = true;
		public bool FilesInRoot { get; set; } = true;
		public bool FilesInUserDefinedNodes { get; set; } = true;
		public bool FilesInSite { get; set; } = true;
		public bool FilesInConstruction { get; set; } = true;
		public bool FilesInBuilding { get; set; } = true;
		public bool FilesInStorey { get; set; } = true;
		public bool FilesInStoreyPart { get; set; } = true;
		public bool SortFiles { get; set; } = true;
	}
}
