/*
 * Two validation commands that enable both limits and check values exactly like
 * PropertyValidationCommand. They differ only in convertValue, which formats the limits in failure
 * messages as strings produced by Converter_Angle_Radian or Converter_Dimension.
 */
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace Dormebex.PropertyGrid.Commands
{
	using Dormebex.TypeConverters;

	public class ValidationCommand_Angle_Radian : PropertyValidationCommand
	{
		public ValidationCommand_Angle_Radian(string name , double minvalue, double maxvalue) : base(name, minvalue, maxvalue)
		{}

		protected override object convertValue(object value)
		{
		   // A new converter is created on each call, and its ConvertToString text replaces the
		   // raw double in the message.
		   Converter_Angle_Radian NConv = new Converter_Angle_Radian();
		   return NConv.ConvertToString(value);
		}
	}

	public class ValidationCommand_Dimension : PropertyValidationCommand
	{
		public ValidationCommand_Dimension(string name , double minvalue, double maxvalue) : base(name, minvalue, maxvalue)
		{}

		protected override object convertValue(object value)
		{
			Converter_Dimension NConv = new Converter_Dimension();
			return NConv.ConvertToString(value);
		}
	}
}
