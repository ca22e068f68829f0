using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Reflection;
using System.Windows.Forms;


namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Summary description for PropertyValidationCommandConverter.
	/// </summary>
	/// 
	internal class PropertyValidationCommandConverter: System.ComponentModel.ExpandableObjectConverter
	{
		public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Type destType)
		{
			if(destType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
				return true;

            
			return base.CanConvertTo (context, destType);
		}


		public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext context, System.Globalization.CultureInfo info, object value, System.Type destType)
		{
			if(destType == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor))
			{
				// The name is emitted as a constructor argument; the descriptor is marked incomplete
				// so the remaining properties, including the limits, are serialized as well.
				System.Reflection.ConstructorInfo constructorInfo = typeof(PropertyValidationCommand).GetConstructor(new Type[] {typeof(string)});

				return new InstanceDescriptor(constructorInfo, 
					new object[] {((PropertyValidationCommand)value).NameText}, false);

			}
			return base.ConvertTo (context, info, value, destType);
		}
	}
}
