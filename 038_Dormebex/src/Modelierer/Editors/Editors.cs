using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

using Dormebex.Collection;
using Dormebex.Modelierer.Converters;

namespace Dormebex.Modelierer.Editors
{
	/// <summary>
	/// Position of a corbel or column head: picked from PositionCtrl's list in a drop-down; the
	/// cell shows the picture of the current position.
	/// </summary>
	public class Editor_Position : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.DropDown;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			IWindowsFormsEditorService service = provider == null ? null : (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
			if (service == null || !(value is Positions))
				return value;
			PositionCtrl ctrl = new PositionCtrl(service);
			ctrl.Position = (Positions)value;
			service.DropDownControl(ctrl);
			return ctrl.Position;
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			return true;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Value is Positions)
				e.Graphics.DrawImage(ResHelper.GetPositionImageList(typeof(ResHelper), (int)(Positions)e.Value), e.Bounds);
		}
	}
}

namespace Dormebex.TypeEditors
{
	/// <summary>
	/// A collection of parts (corbels, piles, section planes): edited on a copy in 015's
	/// Collection_UC (or the form the collection names); OK returns the copy.
	/// </summary>
	public class Editor_Collection : UITypeEditor
	{
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			return UITypeEditorEditStyle.Modal;
		}

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			Collection_Data data = value as Collection_Data;
			if (data == null)
				return value;
			Collection_Data copy = (Collection_Data)Activator.CreateInstance(data.GetType(), new object[] { data });
			using (Form dlg = CreateForm(copy))
			{
				if (dlg.ShowDialog() == DialogResult.OK)
					return copy;
			}
			return value;
		}

		protected virtual Form CreateForm(Collection_Data copy)
		{
			if (copy is Dormebex.Schnittebene.Schnittebene_Data)
				return new Dormebex.Schnittebene.Schnittebene_UC((Dormebex.Schnittebene.Schnittebene_Data)copy);
			return new Collection_UC(copy);
		}
	}

	/// <summary>Drop-down of the values the data object keeps for the property (017's editor).</summary>
	public class ComboDynamicEditor : Dormebex.SyvoLix.Editors.ComboDynamicEditor
	{
	}
}

namespace Dormebex.TypeConverters
{
	/// <summary>A collection of parts: shown by its count, its items below it.</summary>
	public class Converter_Collection : ExpandableObjectConverter
	{
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string) && value is Collection_Data)
				return ((Collection_Data)value).collection.Count.ToString();
			return base.ConvertTo(context, culture, value, destinationType);
		}

		public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
		{
			Collection_Data data = value as Collection_Data;
			if (data == null)
				return base.GetProperties(context, value, attributes);
			PropertyDescriptor[] items = new PropertyDescriptor[data.collection.Count];
			for (int i = 0; i < items.Length; i++)
				items[i] = new ItemDescriptor(data, i);
			return new PropertyDescriptorCollection(items);
		}

		class ItemDescriptor : PropertyDescriptor
		{
			private readonly Collection_Data m_data;
			private readonly int m_index;

			public ItemDescriptor(Collection_Data data, int index)
				: base((index + 1).ToString(), new Attribute[] { new TypeConverterAttribute(typeof(ExpandableObjectConverter)) })
			{
				m_data = data;
				m_index = index;
			}

			public override Type ComponentType { get { return typeof(Collection_Data); } }
			public override bool IsReadOnly { get { return true; } }
			public override Type PropertyType { get { return m_data.collection[m_index].GetType(); } }
			public override bool CanResetValue(object component) { return false; }
			public override object GetValue(object component) { return m_data.collection[m_index]; }
			public override void ResetValue(object component) { }
			public override void SetValue(object component, object value) { }
			public override bool ShouldSerializeValue(object component) { return false; }
		}
	}

	/// <summary>A value chosen from the list its data object keeps under the property's name (017's converter).</summary>
	public class ComboDynamicConverter : Dormebex.SyvoLix.Converters.ComboDynamicConverter
	{
	}
}
