/*
 * Validates numeric edits to properties of a prefab connection item. The name given at
 * construction picks which rule applies, and each rule reads limits from the item passed in.
 * isValid first requires a boxed double, then runs the named rule with a small tolerance. On
 * failure it sets the FailureArgs flag and a message looked up in a string table by key. clone
 * goes through the copy constructor, so the copy keeps the same default and item field.
 */
using System;
using System.Text;
using Dormebex.PropertyGrid.Commands;

namespace Dormebex.PrefabConnection.PG_Data
{
    internal class ValueValidation_CB_3_inner : CValidationCommand, IValidationCommand
    {

        /// <summary>
        /// Item whose current property values (column length, beam heights, gaps) serve as limits;
        /// they are read again on each isValid call rather than cached.
        /// </summary>
        PrefabConnection_Item_CB_3_inner _dataclass;
        double _defaultValue;

        /// <summary>
        /// name is handed to the base command; isValid switches on the inherited _name to choose
        /// the rule.
        /// </summary>
        public ValueValidation_CB_3_inner(string name, double defaultValue, PrefabConnection_Item_CB_3_inner dataclass)
            : base(name)
        {
            _defaultValue = defaultValue;
            _dataclass = dataclass;

        }
        /// <summary>
        /// Copy constructor used by clone; copies the default and the item field from mvv after the
        /// base copies its own state.
        /// </summary>
        public ValueValidation_CB_3_inner(ValueValidation_CB_3_inner mvv)
            : base(mvv)
        {
            _defaultValue = mvv._defaultValue;
            _dataclass = mvv._dataclass;
        }
        #region IValidationCommand Members

        public IValidationCommand clone()
        {
            return new ValueValidation_CB_3_inner(this);
        }

        /// <summary>
        /// Returns the constructor's default boxed as a double; assigning through the setter leaves
        /// _defaultValue unchanged.
        /// </summary>
        public object DefaultValue
        {
            get
            {
                return _defaultValue;
            }
            set
            {
                
            }
        }

        public bool isValid(object value, FailureArgs args)
        {
            bool valide = true;
            // Tolerance of one millionth. Lower checks written as "< -EPSILON" accept zero and
            // tiny negatives such as -0.0000005, while "< EPSILON" reject zero too; upper checks
            // allow an overshoot of up to EPSILON.
            const double EPSILON = 0.000001;
            string returnMessage = "";

            // The type must match exactly, so a boxed int such as 5 fails here even though it is
            // numeric, and a null value throws at GetType before args is touched.
            if (value.GetType() != typeof(double))
            {
                args.Failure = true;
                args.Message = "value is not Double";
                return false;
            }

            // Within a case only the first failing test is reported, because each failure sets the
            // key and breaks out; names not listed reach default and pass.
            switch (_name)
            {
                case "HorizontalGapColumn_Beam":
                    if ((double)value < -EPSILON)
                    {
                        returnMessage = "ErrorMessage.10000";
                        valide = false;
                    }
                    break;
                case "VertikalSideGapColumn_Binder":

                    if ((double)value < -EPSILON)
                    {
                        returnMessage = "ErrorMessage.10000";
                        valide = false;
                        break;
                    }
                    // Upper bound is the item's BeamSideDistance; with 40, the value 40.0000005
                    // passes and 40.01 fails.
                    if ((double)value > _dataclass.BeamSideDistance + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;
                // Must be positive and no larger than either BeamSideDistance or ColumnWidth; both
                // upper checks report the same message key.
                case "SideColumnWidth":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    if ((double)value > _dataclass.BeamSideDistance + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                        break;
                    }
                    if ((double)value > _dataclass.ColumnWidth + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                        break;
                    }
                    break;
                // No lower bound here, only the smaller of the two beam heights as a cap; with
                // heights 300 and 250 the limit is 250.
                case "BeamOverlapHeight":

                    if ((double)value > Math.Min(_dataclass.BeamHeight1, _dataclass.BeamHeight2) + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;
                // Zero is accepted at the low end, and ColumnLength caps the value from above.
                case "VertikalGapBinder_Binder":

                    if ((double)value < -EPSILON)
                    {
                        returnMessage = "ErrorMessage.10000";
                        valide = false;
                        break;
                    }
                    if ((double)value > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                        break;
                    }
                    double vbb_hole = (double)value - _dataclass.VertikalGapBinder_Binder;
                    double vbb = _dataclass.SupportLengthL - vbb_hole / 2;
                    double vbb_holeR = _dataclass.ColumnLength - vbb - (double)value;
                    if ((double)value + vbb + vbb_holeR > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }

                    break;

                case "SupportLengthL":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    // The candidate plus the item's current VertikalGapBinder_Binder must fit in
                    // ColumnLength; with a length of 1000 and a gap of 200, values up to 800 pass.
                    if ((double)value + _dataclass.VertikalGapBinder_Binder > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                        break;
                    }

                    vbb_holeR = _dataclass.ColumnLength - _dataclass.VertikalGapBinder_Binder - (double)value;
                    double vbbR = _dataclass.ColumnLength - vbb_holeR - _dataclass.VertikalGapBinder_Binder / 2;
                    double vbb_holeL = _dataclass.ColumnLength - vbbR;
                    if ((double)value + _dataclass.VertikalGapBinder_Binder + vbb_holeR > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;
                // Uses the same bounds as SupportLengthL, measured against the same gap and column
                // length.
                case "SupportLengthR":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    if ((double)value + _dataclass.VertikalGapBinder_Binder > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                        break;
                    }

                    vbb = _dataclass.ColumnLength - _dataclass.VertikalGapBinder_Binder - (double)value;
                    vbb_holeL = _dataclass.ColumnLength - vbb - _dataclass.VertikalGapBinder_Binder / 2;
                    vbbR = _dataclass.ColumnLength - vbb_holeL;
                    if ((double)value + _dataclass.VertikalGapBinder_Binder + vbb > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }

                    break;
                // The L and R fixture distances share identical rules: strictly positive and at
                // most ColumnLength.
                case "HorizontalFixtureDistanceL":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    if ((double)value > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;

                case "HorizontalFixtureDistanceR":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    if ((double)value > _dataclass.ColumnLength + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;
                case "VertikalBottomFixtureDistance":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    // The value plus the axis distance, minus the column-to-beam gap, must not
                    // exceed the smaller beam height. With heights 300 and 250, an axis distance
                    // of 100 and a gap of 20, values up to 170 pass and 170.5 fails.
                    if ((double)value + _dataclass.VertikalAxisFixtureDistance - _dataclass.HorizontalGapColumn_Beam > Math.Min(_dataclass.BeamHeight1, _dataclass.BeamHeight2) + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;
                case "VertikalAxisFixtureDistance":

                    if ((double)value < EPSILON)
                    {
                        returnMessage = "ErrorMessage.10001";
                        valide = false;
                        break;
                    }
                    // Mirrors the bottom-distance rule with the roles swapped, so editing either
                    // distance is checked against the other's current value.
                    if ((double)value + _dataclass.VertikalBottomFixtureDistance - _dataclass.HorizontalGapColumn_Beam > Math.Min(_dataclass.BeamHeight1, _dataclass.BeamHeight2) + EPSILON)
                    {
                        returnMessage = "ErrorMessage.10003";
                        valide = false;
                    }
                    break;
                default:
                    break;
            }
            // While valide is true, returnMessage stays empty and args is left as it was; the
            // lookup below runs only on failure.
            if (valide)
                return true;
            else
            {
                args.Failure = true;
                // Resolves the message key chosen in the switch through the string table, so the
                // text shown to the user comes from that table rather than from this class.
                args.Message = TalmeNex.PrefabConnection_StringTable.GetString(returnMessage);
                return false;
            }

        }


        #endregion
    }
}
