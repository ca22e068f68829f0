// The XML classes of the attributes of a building-structure or summary node: the host's own
// attributes (by number), user-defined ones (by id, name and unit) and internal ones (by key), each
// with one typed value and a list of properties. Written from their callers in part 008
// (NbsWrapperAttributes).
using System.Xml.Serialization;

namespace Dormebex.BIMTypes
{
	public class NBS_Attributes
	{
		[XmlElement("DormerioAttribute")]
		public NBS_DormerioAttribute[] DormerioAttribute { get; set; }

		[XmlElement("UserDefinedAttribute")]
		public NBS_UserDefinedAttribute[] UserDefinedAttribute { get; set; }

		[XmlElement("InternalAttribute")]
		public NBS_InternalAttribute[] InternalAttribute { get; set; }
	}

	/// <summary>
	/// What every kind of attribute holds: one typed value and a list of properties.
	/// </summary>
	public abstract class NBS_Attribute
	{
		[XmlElement("Integer", typeof(NBS_Integer))]
		[XmlElement("Decimal", typeof(NBS_Decimal))]
		[XmlElement("IntegerArray", typeof(NBS_IntegerArray))]
		[XmlElement("DecimalArray", typeof(NBS_DecimalArray))]
		[XmlElement("Date", typeof(NBS_Date))]
		[XmlElement("Logical", typeof(NBS_Logical))]
		[XmlElement("String", typeof(NBS_String))]
		public object Item { get; set; }

		[XmlElement("Property")]
		public NBS_Property[] Property { get; set; }
	}

	/// <summary>
	/// An attribute of the host, known by its number.
	/// </summary>
	public class NBS_DormerioAttribute : NBS_Attribute
	{
		[XmlAttribute]
		public int ID { get; set; }
	}

	/// <summary>
	/// An attribute the user defined, known by its id and name, with a unit.
	/// </summary>
	public class NBS_UserDefinedAttribute : NBS_Attribute
	{
		[XmlAttribute]
		public string ID { get; set; }

		[XmlAttribute]
		public string Name { get; set; }

		[XmlAttribute]
		public string Unit { get; set; }
	}

	/// <summary>
	/// An attribute the program keeps for itself, known by its key.
	/// </summary>
	public class NBS_InternalAttribute : NBS_Attribute
	{
		[XmlAttribute]
		public string Key { get; set; }
	}

	public class NBS_Property
	{
		[XmlAttribute]
		public string Name { get; set; }
	}

	public class NBS_Integer
	{
		[XmlAttribute]
		public int Value { get; set; }
	}

	public class NBS_Decimal
	{
		[XmlAttribute]
		public double Value { get; set; }
	}

	public class NBS_IntegerArray
	{
		[XmlElement("Value")]
		public int[] Value { get; set; }
	}

	public class NBS_DecimalArray
	{
		[XmlElement("Value")]
		public double[] Value { get; set; }
	}

	public class NBS_Date
	{
		[XmlAttribute]
		public int Day { get; set; }

		[XmlAttribute]
		public int Month { get; set; }

		[XmlAttribute]
		public int Year { get; set; }
	}

	public class NBS_Logical
	{
		[XmlAttribute]
		public NBS_LogicalValue Value { get; set; }
	}

	/// <summary>
	/// A logical value that may also be undefined.
	/// </summary>
	public enum NBS_LogicalValue
	{
		NBS_LogicalUndefined,
		NBS_LogicalTrue,
		NBS_LogicalFalse
	}

	public class NBS_String
	{
		[XmlAttribute]
		public string Value { get; set; }
	}
}
