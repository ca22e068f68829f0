/*
 * Checks a value entered in the property grid for an axis item against fixed limits chosen by the
 * property name passed to the constructor. Most checks widen their limit by a tolerance of
 * 0.000001 so that boundary values disturbed by rounding still pass. A failed check sets
 * args.Failure and puts a localized message, looked up by error key, in args.Message. Names not
 * handled in isValid are accepted unchanged. clone uses the copy constructor to produce an
 * independent command with the same name, default and data object.
 */
using System;
using System.Text;
using Dormebex.PropertyGrid.Commands;
using static Dormebex.KoFeRaster.NP_KoFeRaster_UC;

namespace Dormebex.KoFeRaster.PG_Data
{
    /// <summary>
    /// Überprüft die Eingabe der Werte im Propertygrid
    /// </summary>	
    class ValueValidation_Ax : CValidationCommand, IValidationCommand
    {
        /// <summary>
        /// Returned by DefaultValue. The property's setter ignores assignments, so this keeps its
        /// construction value.
        /// </summary>
        private double _defaultValue;
        private KoFeRaster_Item_Ax _dataclass;
        //
        public ValueValidation_Ax(string name, double defaultValue, KoFeRaster_Item_Ax dataclass)
            : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;
        }		// ValueValidation() 

        /// <summary>
        /// Used by clone. The data-object reference is shared with the source, not duplicated.
        /// </summary>
        public ValueValidation_Ax(ValueValidation_Ax mvv)
            : base(mvv)
        {
            _defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
        }		// ValueValidation() 

        public virtual bool isValid(object value, FailureArgs args)
        {
            bool bxIsValid = true;
            // Tolerance applied to the limits. For example, -0.0000005 still passes a "not
            // negative" check, while -0.01 fails.
            double transOffset = 0.000001;
            double full360Angle = 360.0 + transOffset;
            string txtStrg = "";
            //Überprüft die eingabe von Parameter aus dem PG
            switch (_name)
            {
                case "LabelingDistance":
                    {
                        // Distances may be zero but not negative beyond the tolerance.
                        if (System.Convert.ToDouble(value) < (0.0 - transOffset))
                        {
                            txtStrg = "ErrorMessage.10000";
                            bxIsValid = false;
                        }
                    }
                    break;
                case "AxOverhang":
                    {
                        if (System.Convert.ToDouble(value) < (0.0 - transOffset))
                        {
                            txtStrg = "ErrorMessage.10000";
                            bxIsValid = false;
                        }
                    }
                    break;
                case "FontHeight":
                    {
                        // Font sizes must be positive: anything below 0.000001, including 0, fails
                        // with error 10001.
                        if (System.Convert.ToDouble(value) < (0.0 + transOffset))
                        {
                            txtStrg = "ErrorMessage.10001";
                            bxIsValid = false;
                        }
                    }
                    break;
                case "FontWidth":
                    {
                        if (System.Convert.ToDouble(value) < (0.0 + transOffset))
                        {
                            txtStrg = "ErrorMessage.10001";
                            bxIsValid = false;
                        }
                    }
                    break;
                case "FontRatioHtoW":
                    {
                        // The allowed ratio is 0.1 to 99.9 inclusive, with no tolerance.
                        if (!((System.Convert.ToDouble(value) >= (0.1)) && ((double)value <= 99.9)))
                        {
                            txtStrg = "ErrorMessage.10007";
                            bxIsValid = false;
                        }
                    }
                    break;
                case "LabelingAngle":
                    {
                        // The angle must lie within ±360.000001. Both checks set the same error
                        // key, so either failure gives the same message.
                        if (System.Convert.ToDouble(value) < (0.0 - full360Angle))
                        {
                            txtStrg = "ErrorMessage.10005";
                            bxIsValid = false;
                        }
                        if (System.Convert.ToDouble(value) > (0.0 + full360Angle))
                        {
                            txtStrg = "ErrorMessage.10005";
                            bxIsValid = false;
                        }
                    }
                    break;
                case "FontAngle":
                    {
                        // The font angle must lie between 20 and 90 degrees, each end widened by
                        // the tolerance.
                        if (System.Convert.ToDouble(value) < (20.0 - transOffset))
                        {
                            txtStrg = "ErrorMessage.10008";

                            bxIsValid = false;
                        }
                        if (System.Convert.ToDouble(value) > (90.0 + transOffset))
                        {
                            txtStrg = "ErrorMessage.10008";
                            bxIsValid = false;
                        }
                    }
                    break;
            }
            //
            if (true == bxIsValid)
            {
                return (true);
            }
            //
            args.Failure = true;
            // txtStrg holds the key of the last failing check, and its localized text becomes the
            // failure message.
            args.Message = KoFeRaster_StringTable.GetString(txtStrg);
            return (false);
        }		// isValid() 

        public virtual IValidationCommand clone()
        {
            return (new ValueValidation_Ax(this));
        }		// clone() 

        public virtual object DefaultValue
        {
            get
            {
                return _defaultValue;
            }
            set
            {
            }
        }
    }		// class ValueValidation 

}		//end of namespace Dormebex.KoFeRaster.PG_Data
