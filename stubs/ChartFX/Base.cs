// Stands in for SysaVo.ChartFX.Base, the data-provider contract of the outside chart library
// SysaVo.ChartFX: what the providers of 002 implement and what Chart reads through them.
using System;
using System.ComponentModel;

namespace SysaVo.ChartFX.Base
{
	/// <summary>What a data provider can hand to the chart.</summary>
	[Flags]
	public enum DataProviderFlags
	{
		None = 0,
		SupportsStrictTypes = 1,
		Primitives = 2,
		SupportsCollections = 4,
		SupportsHierarchies = 8,
		SupportsColumnMetadata = 16,
		SupportsSingleRelation = 32
	}

	/// <summary>The extra objects an <see cref="IDataProviderEx"/> is asked for.</summary>
	public enum DataProviderEx
	{
		DataTypes
	}

	/// <summary>The role a provider's column plays in the chart.</summary>
	public enum DataType
	{
		NotUsed,
		Label,
		XValue,
		YValue,
		Series,
		DataPoint,
		Open
	}

	/// <summary>A forward cursor over records whose columns are read through property descriptors.</summary>
	public interface IDataProvider
	{
		object Current { get; }
		PropertyDescriptorCollection GetItemProperties();
		int Position { get; set; }
		int Count { get; }
		bool MoveNext();
		DataProviderFlags Flags { get; }
	}

	/// <summary>A provider that also tells the role of each column (<see cref="DataProviderEx.DataTypes"/>: DataType[]).</summary>
	public interface IDataProviderEx : IDataProvider
	{
		object GetObjectEx(DataProviderEx objectEx);
	}

	/// <summary>A read-only column of a given name and type. Its value is the record itself
	/// (a list of primitives); subclasses read a part of the record.</summary>
	public class TypedDescriptor : PropertyDescriptor
	{
		private Type m_type;

		public TypedDescriptor(string name, Type type) : base(name, null)
		{
			m_type = type;
		}

		public override object GetValue(object component) { return component; }

		public override Type PropertyType { get { return m_type; } }
		public override Type ComponentType { get { return typeof(object); } }
		public override bool IsReadOnly { get { return true; } }
		public override bool CanResetValue(object component) { return false; }
		public override void ResetValue(object component) { }
		public override void SetValue(object component, object value) { throw new NotSupportedException(); }
		public override bool ShouldSerializeValue(object component) { return false; }
	}

	/// <summary>A read-only column of a given name; subclasses tell its type and read the value.</summary>
	public abstract class BasicDescriptor : PropertyDescriptor
	{
		protected BasicDescriptor(string name) : base(name, null)
		{
		}

		public override Type ComponentType { get { return typeof(object); } }
		public override bool IsReadOnly { get { return true; } }
		public override bool CanResetValue(object component) { return false; }
		public override void ResetValue(object component) { }
		public override void SetValue(object component, object value) { throw new NotSupportedException(); }
		public override bool ShouldSerializeValue(object component) { return false; }
	}
}
