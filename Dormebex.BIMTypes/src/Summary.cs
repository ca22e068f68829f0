// The XML classes of a summary (the views, lists and sections of a project, each a tree of nodes
// whose leaves name their files). Written from their callers in part 008 (NsuWrapperRead,
// NsuWrapperWrite), with only the members these use.
using System.Xml.Serialization;

namespace Dormebex.BIMTypes
{
	[XmlRoot("DormebexSummary")]
	public class DormebexSummary
	{
		[XmlAttribute]
		public string NodeID { get; set; }

		public NSUM_ViewNodes ViewNodes { get; set; }

		public NSUM_ListNodes ListNodes { get; set; }

		public NSUM_SectionNodes SectionNodes { get; set; }
	}

	public class NSUM_ViewNodes
	{
		[XmlElement("ViewNode")]
		public NSUM_ViewNode[] ViewNode { get; set; }
	}

	/// <summary>
	/// A view: a leaf with its destination files, or a node holding further views.
	/// </summary>
	public class NSUM_ViewNode
	{
		[XmlAttribute]
		public string Name { get; set; }

		[XmlAttribute]
		public string NodeID { get; set; }

		public NBS_Attributes Attributes { get; set; }

		[XmlElement("ViewLeaf", typeof(NSUM_ViewLeaf))]
		[XmlElement("ViewNodes", typeof(NSUM_ViewNodes))]
		public object Item { get; set; }
	}

	public class NSUM_ViewLeaf
	{
		public NBS_Files Destination { get; set; }
	}

	public class NSUM_ListNodes
	{
		[XmlElement("ListNode")]
		public NSUM_ListNode[] ListNode { get; set; }
	}

	/// <summary>
	/// A list: a leaf with its configuration and source files, or a node holding further lists.
	/// </summary>
	public class NSUM_ListNode
	{
		[XmlAttribute]
		public string Name { get; set; }

		[XmlAttribute]
		public string NodeID { get; set; }

		public NBS_Attributes Attributes { get; set; }

		[XmlElement("ListLeaf", typeof(NSUM_ListLeaf))]
		[XmlElement("ListNodes", typeof(NSUM_ListNodes))]
		public object Item { get; set; }
	}

	public class NSUM_ListLeaf
	{
		[XmlAttribute]
		public string ConfigurationDirectory { get; set; }

		[XmlAttribute]
		public string ConfigurationFile { get; set; }

		[XmlAttribute]
		public string ConfigurationList { get; set; }

		public NBS_Files Source { get; set; }
	}

	public class NSUM_SectionNodes
	{
		[XmlElement("SectionNode")]
		public NSUM_SectionNode[] SectionNode { get; set; }
	}

	/// <summary>
	/// A section: a leaf with its destination files, or a node holding further sections.
	/// </summary>
	public class NSUM_SectionNode
	{
		[XmlAttribute]
		public string Name { get; set; }

		[XmlAttribute]
		public string NodeID { get; set; }

		public NBS_Attributes Attributes { get; set; }

		[XmlElement("SectionLeaf", typeof(NSUM_SectionLeaf))]
		[XmlElement("SectionNodes", typeof(NSUM_SectionNodes))]
		public object Item { get; set; }
	}

	public class NSUM_SectionLeaf
	{
		public NBS_Files Destination { get; set; }
	}

	/// <summary>
	/// The kind of a summary element as the native side flags it (nue_flag): the leaves of views,
	/// sections and lists; every other flag is a node.
	/// </summary>
	public enum AnmNodeType
	{
		viewLeaf,
		sectLeaf,
		listLeaf
	}
}
