/*
 * Validation commands for the property grid of bending-shape data, each checking one boxed value
 * and, on failure, formatting a range message through msgMinMax. Several keep a PG_BewExpForm_Data
 * and read its current state (activity type, hook angles, diameter, steel grade) so the bounds
 * depend on the shape being edited. HookAngle__ValidationCommand can also change that data by
 * switching off a hook. NameText, the property name given to the constructor, selects the branch
 * where one class serves several properties.
 */
using Dormebex.SyvoLix;
using Dormebex.NP_FFBew2000;
using Dormebex.NP_FFBew2000.Converters;
using Dormebex.Constructive;
using System;
using Dormebex.DordaVik.PG_Data;
using Dormebex.PropertyGrid.Commands;
using Dormebex.PropertyGrid.Descriptor;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.TypeConverters;
using Dormebex.Resource;
using Dormebex.NemSecurityObject;
using Dormebex.UITypeEditors;
using Dormebex.PropertyGrid.Winforms;
using Dormebex.PropertyGrid.ContextPopup;
using SvgLib;
using Dormebex.Interfaces.NetLib;
using Dormebex.NemInterface;
using Dormebex.PropertyGrid.CustomTypes;
using Dormebex.QualeTra;
using Dormebex.SyvoLix.Converters;
using Dormebex.SyvoLix.PG_Data;
using Dormebex.SyvoLix.PropertyGrid.Converters;
using DataSource = Dormebex.Constructive.DataSource;
using Dormebex.SysInterfaces;
using System.Xml.Serialization;
using Dormebex.Interfaces;
using NemAll.NemConvertersLib;

using Path = System.IO.Path;
using Dormebex.SyvoLix.Common;
using Dormebex.NemTypeEditor;
using View = Dormebex.NemTypeEditor.View;


namespace Dormebex.NP_FFBew2000
{
	class Z_AmPunkt__ValidationCommand : PropertyValidationCommand
	{
		PG_BewExpForm_Data position_data;

		public Z_AmPunkt__ValidationCommand(
			PG_BewExpForm_Data pdata,
			string name) : base(name, true, 50.0, true, 1000000.0)
		{
			position_data = pdata;
		}

		public override bool isValid(object value, FailureArgs args)
		{
			if (NameText == "Z_AmPunkt")
			{
				double d=Math.Abs(position_data.Z_AmPunkt);
				
			}
			// The range check itself is the base class's, using the bounds 50..1000000 from the
			// constructor; only the message is rebuilt here in dimension-length units.
			if (!base.isValid(value, args))
			{
				Converter_DimLength dimLengthConverter = new Converter_DimLength();
				args.Message = msgMinMax(dimLengthConverter.ConvertToString(50.0), dimLengthConverter.ConvertToString(1000000.0));
				return false;
			}
			else return true;
		}
	}

	class Schenkel__ValidationCommand : PropertyValidationCommand
	{
		PG_BewExpForm_Data position_data;
		public Schenkel__ValidationCommand(
			PG_BewExpForm_Data pdata,
			string name) : base(name, true, 0.001, true, 1000000.0)
		{
			position_data = pdata;
		}

		public override bool isValid(object value, FailureArgs args)
		{
			if (NameText == "Anfangsschenkel" || NameText == "Endschenkel")
			{
				double d = 0.0;

				// Accepts either a plain double or anchoring data, whose length is checked; any
				// other type fails with "Invalid cast".
				if (value.GetType() == typeof(double))
				{
					d = (double)value;
				}
				else if (value is PG_IngBauAnchoringLength_Data)
				{
					PG_IngBauAnchoringLength_Data anchoringData = (PG_IngBauAnchoringLength_Data)value;
					d = anchoringData.length;
				}
				else
				{
					args.Failure = true;
					args.Message = "Invalid cast";
					return false;
				}

                // Prebending requires at least 0.99, shown to the user as 1; for example 0.995
                // passes and 0.98 fails.
                if (position_data.ActivityType == ActivityType.BendingShapeForPrebending)
                {
                    if (d < 0.99 || d > 100000.0)
					{
						Converter_Dimension converter = new Converter_Dimension();
						args.Failure = true;
						args.Message = msgMinMax(converter.ConvertToString(1), converter.ConvertToString(100000.0));
						return false;
					}

                }
                else
                {
                    // The lower bound -0.001 lets values that display as 0 pass while the message
                    // shows 0.
                    if (d < -0.001 || d > 100000.0)
					{
						Converter_Dimension converter = new Converter_Dimension();
						args.Failure = true;
						args.Message = msgMinMax(converter.ConvertToString(0.0), converter.ConvertToString(100000.0));
						return false;
					}

                }
				return true;
			}
			else if (NameText == "Schenkellange")
			{
				double d = 0.0;

				if (value.GetType() == typeof(double))
				{
					d = (double)value;
				}
				else if (value is PG_IngBauAnchoringLength_Data)
				{
					PG_IngBauAnchoringLength_Data anchoringData = (PG_IngBauAnchoringLength_Data)value;
					d = anchoringData.length;
				}
				else
				{
					args.Failure = true;
					args.Message = "Invalid cast";
					return false;
				}

				if (d < -0.001 || d > 100000.0)
				{
					Converter_Dimension converter = new Converter_Dimension();
					args.Failure = true;
					args.Message = msgMinMax(converter.ConvertToString(0.0), converter.ConvertToString(100000.0));
					return false;
				}
				else return true;
			}
			else return false;
		}
	}

	
	class HookLength__ValidationCommand : PropertyValidationCommand
	{
        PG_BewExpForm_Data position_data;
		
		public HookLength__ValidationCommand(
			PG_BewExpForm_Data pdata,
			string name
			) : base(name, true, 1, true, 10000.0)
		{
			position_data = pdata;
			
		}

		public override bool isValid(object value, FailureArgs args)
		{
            double winkel;
			string type = "";
            // Stirrup shapes pass type "B" to the minimum hook length lookup.
            if (position_data.BiegeformIstBuegel())
                type = "B";
			if (NameText == "HakenLaengeAnf")
				winkel = Math.Abs(position_data.HakenwinkelAnf);
			else if (NameText == "HakenLaengeEnd")
				winkel = Math.Abs(position_data.HakenwinkelEnd);
			else
				winkel = Math.Abs(position_data.Hakenwinkel);
			// The angle is passed by reference so SetCalculatedValueForAngle can replace it before
			// the minimum is looked up.
			position_data.SetCalculatedValueForAngle(ref winkel);

			// MinValue is reassigned on every call, so the base check uses the minimum for the
			// current angle, diameter, type and steel grade, while the maximum stays 10000.
			MinValue=Dormebex.Interfaces.NemAll_BusinessBasics.MinHookLength(winkel, position_data.Durchmesser, type, position_data.StahlGuete); 
			if (!base.isValid(value, args))
			{
				Converter_DimLength dimLengthConverter = new Converter_DimLength();
				args.Message = msgMinMax(dimLengthConverter.ConvertToString(MinValue),
				dimLengthConverter.ConvertToString(MaxValue));
				return false;
			}
			else return true;
		}
	}

	class HookAngle__ValidationCommand : PropertyValidationCommand
	{
		PG_BewExpForm_Data position_data;
		public HookAngle__ValidationCommand(
			PG_BewExpForm_Data pdata,
			string name
			) : base(name)
		{
			position_data = pdata;
		}

		public override bool isValid(object value, FailureArgs args) {
			// The sign is dropped, so -90 and 90 are checked alike; the value must be a boxed
			// double.
			double val = Math.Abs((double)value);
            // The value 2000000 is accepted only when the shape allows
            // BiegeformWinkelHalbierendeHooksAllowed; any other value above 180 fails. These
            // failures set no message.
            if (val == 2000000)
            {
                if (!position_data.BiegeformWinkelHalbierendeHooksAllowed())
                    return false;
            }
            else
            {
                if (val > 180)
				    return false;
            }
            // An angle below 1 is accepted only by also switching the matching hook flag off, and
            // only if that flag's property is visible; validating thus changes position_data.
            if (val < 1)//if hook is not OFF
			{
				if (!position_data.BiegeformParallelHooksAllowed())
				{
					//turn off hook
					if (NameText == "HakenwinkelAnf")
					{
						if (!position_data.PropertyCommands["HakenAnfang"].Visible)
							return false;
						position_data.HakenAnfang = false;
					}
					else if (NameText == "HakenwinkelEnd")
					{
						if (!position_data.PropertyCommands["HakenEnde"].Visible)
							return false;
						position_data.HakenEnde = false;
					}
					else
					{
						if (!position_data.PropertyCommands["Haken"].Visible)
							return false;
						position_data.Haken = false;
					}
				}
			}
			return true;
		}
	}
	

	
	class Lfdm__LangeFaktorValidation : PropertyValidationCommand {
		
		public Lfdm__LangeFaktorValidation(string name)
			: base(name) {
		}
		
		
		public override bool isValid(object value, FailureArgs args) {
			double d = (double)value;
			// Inclusive range, so factors 1.0 and 2.0 both pass.
			if (d >= 1.0 && d <= 2.0)
				return true;
			else {
				args.Failure = true;
				args.Message = msgMinMax("1", "2");
				return false;
			}
		}
	
	}
	
	class Double_ValidationCommand_3 : PropertyValidationCommand {
		public Double_ValidationCommand_3(string name) : base(name, true, 1.0 , true, 100000.0) {
		}
		
		
		public override bool isValid(object value, FailureArgs args) {
			double d = (double)value;
			// Inclusive 1..100000; used for the Aufbiegung lengths and height.
			if (d >= 1.0 && d <= 100000.0)
				return true;
			else {
				Converter_DimLength dimLengthConverter = new Converter_DimLength();
				args.Message = msgMinMax(dimLengthConverter.ConvertToString(1.0), 
				                         dimLengthConverter.ConvertToString(100000.0));
				return false;
			}
		}
	}
	class Int_ValidationCommand_1 : PropertyValidationCommand {
		public Int_ValidationCommand_1(string name) : base(name) {
		}
		
		public override bool isValid(object value, FailureArgs args) {
			// Convert.ToInt32 accepts any convertible value; a double is rounded to the nearest
			// integer with ties to even, so 1000.5 becomes 1000 and passes.
			int i = Convert.ToInt32(value);
			if (i >= 1 && i <= 1000)
				return true;
			else {
				Converter_DimLength dimLengthConverter = new Converter_DimLength();
				args.Message = msgMinMax(1, 1000);
				return false;
			}
		}
	}
}
