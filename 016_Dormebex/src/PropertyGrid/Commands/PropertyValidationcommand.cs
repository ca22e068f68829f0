/*
 * Checks a new property value against an optional lower and upper limit. Each limit applies only
 * while its Aktiv flag is set. isValid routes by runtime type to a double or an int comparison. On
 * a violation, message picks a text from the base class's msgMin, msgMax or msgMinMax helpers,
 * writes it into FailureArgs and returns false. convertValue is the hook that decides how the
 * limits appear in that text, and clone produces a copy through the copy constructor.
 */
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;

namespace Dormebex.PropertyGrid.Commands
{
	/// <summary>
	/// Summary description for PropertyvalidationCommand.
	/// </summary>
	public class PropertyValidationCommand : CValidationCommand, IValidationCommand
	{
		#region Variablen
		bool _minvalueaktiv = false;
		double _minvalue;
		bool _maxvalueaktiv = false;
		/// <summary>
		/// The 1e30 initializer never survives construction, because every constructor assigns
		/// _maxvalue.
		/// </summary>
		double _maxvalue = 1e30;
		/// <summary>
		/// Backs DefaultValue. It starts as a boxed 0.0, and only the setter and the copy
		/// constructor change it.
		/// </summary>
		object _oldvalue = 0.0;
		#endregion

		#region Properties
		public string NameText 
		{
			get 
			{
				return _name;
			}
		}

		public double MinValue
		{
			get
			{
				return _minvalue;
			}
			set
			{
				_minvalue = value;
			}
		}

		public bool MinValueAktiv
		{
			get
			{
				return _minvalueaktiv;
			}
			set
			{
				_minvalueaktiv = value;
			}
		}

		public double MaxValue
		{
			get
			{
				return _maxvalue;
			}
			set
			{
				_maxvalue = value;
			}
		}

		public bool MaxValueAktiv
		{
			get
			{
				return _maxvalueaktiv;
			}
			set
			{
				_maxvalueaktiv = value;
			}
		}

		public object DefaultValue
		{
			get
			{
				return _oldvalue;
			}
			set
			{
				_oldvalue = value;
			}
		}

		#endregion 

		#region Konstruktoren
		public PropertyValidationCommand() 
			: this("Property Validation Command")
		{
		}


		/// <summary>
		/// Both limits are inactive, so every double, int or uint value passes until a limit is
		/// switched on.
		/// </summary>
		public PropertyValidationCommand(string name) 
			: this(name, false, 0.0, false, 0.0)
		{
		}


		/// <summary>
		/// Switches both limits on, so a value must lie in [minvalue, maxvalue]; the bounds
		/// themselves pass.
		/// </summary>
		public PropertyValidationCommand(string name, double minvalue, double maxvalue) 
			: this(name, true, minvalue, true, maxvalue)
		{
		}


		public PropertyValidationCommand(string name, bool bminvalue, double minvalue, bool bmaxvalue, double maxvalue) 
			: base(name)
		{
			
			_minvalue = minvalue;
			_minvalueaktiv = bminvalue;
			_maxvalue = maxvalue;
			_maxvalueaktiv = bmaxvalue;
		}

		public PropertyValidationCommand(PropertyValidationCommand vc) 
			: base(vc)
		{
			_minvalue = vc.MinValue;
			_minvalueaktiv = vc.MinValueAktiv;
			_maxvalue = vc.MaxValue;
			_maxvalueaktiv = vc.MaxValueAktiv;
			_oldvalue = vc.DefaultValue;
		}
		#endregion
		
		public override string ToString() 
		{
			return NameText;
		}


		#region IValidationCommand Members
		/// <summary>
		/// Only boxed double, int or uint (counts) values are checked, by exact type, so float, long
		/// or decimal fail with "Invalid cast!"; a data object (e.g. a length with its calculated
		/// one) is checked by the value of its default property. A null value throws before args is
		/// touched.
		/// </summary>
		public virtual bool isValid(object value, FailureArgs args)
		{
			if (value.GetType() == typeof(double)) 
			{
				return isValidDouble((double)value, args);
			}
			else if (value.GetType() == typeof(int)) 
			{
				return isValidInt32((int)value, args);
			}
			else if (value.GetType() == typeof(uint)) 
			{
				// A uint goes through the double check, because every uint converts to double
				// without loss.
				return isValidDouble((uint)value, args);
			}
			else if (TypeDescriptor.GetDefaultProperty(value) is PropertyDescriptor defaultProperty) 
			{
				return isValid(defaultProperty.GetValue(value), args);
			}
			else 
			{
				args.Failure = true;
				args.Message = "Invalid cast!";
				return false;
			}
		}
		#endregion

		#region Hilfsfunktionen
		private bool isValidDouble(double  value, FailureArgs args) 
		{
			// The comparisons are strict, so a value equal to a limit passes. For example, with
			// the range 0..10, the value 10.0 is accepted and 10.5 is rejected.
			if (((value< MinValue) && (MinValueAktiv)) || 
				((value>MaxValue) && (MaxValueAktiv))) 
			{
				return message(args);
			}
			else 
			{
				return true;
			}
		}


		/// <summary>
		/// The limits are cast to int, which truncates toward zero. With MinValue 0.5, the value 0
		/// passes here, while the double path would reject 0.0.
		/// </summary>
		private bool isValidInt32(int  value, FailureArgs args) 
		{
			if ((((int)value< (int)MinValue) && (MinValueAktiv)) || 
				(((int)value>(int)MaxValue) && (MaxValueAktiv))) 
			{
				return message(args);
			}
			else 
			{
				return true;
			}
		}
			
		/// <summary>
		/// Runs only after a limit was violated, so at least one flag is set. Both set gives
		/// msgMinMax, only min gives msgMin and only max gives msgMax. For example, with min 0
		/// active and max off, the value -1 gets msgMin(convertValue(0)).
		/// </summary>
		private bool message(FailureArgs args) 
		{
			string message = msgMinMax(convertValue(MinValue), convertValue(MaxValue));
			if (!MaxValueAktiv) 
			{
				message = msgMin(convertValue(MinValue));
			}
			else if (!MinValueAktiv) 
			{
				message = msgMax(convertValue(MaxValue));
			}
			args.Failure = true;
			args.Message = message;

			return false;
		}

		public virtual IValidationCommand clone() 
		{
			// The copy constructor is always of this class, so a clone is a
			// PropertyValidationCommand whatever the runtime type of this is.
			return new PropertyValidationCommand(this);
		}

		/// <summary>
		/// Returns the limit unchanged, so messages show the raw double. Subclasses override this
		/// to format the limits.
		/// </summary>
		protected virtual object convertValue(object value) 
		{
			return value;
		}
		#endregion
	}
}
